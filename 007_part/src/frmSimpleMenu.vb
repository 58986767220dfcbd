' Runs the main menu window of the accounting application. A column of radio options chooses a
' menu group, and that group fills a shared array of numbered buttons with captions, icons and
' target form names. A combo box selects the service category, whose open processing month and
' closing flags are loaded into module-level variables. Choosing an option also switches the
' shared ADO connection DB between the current database and the temporary next-year database, then
' rebuilds the category list. Clicking a button opens the named form modally, or starts an
' external .exe, and afterwards reloads the category list and flags so that changes made by that
' form show at once.
Option Strict Off
Option Explicit On
Imports System.Text
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmSimpleMenu
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Set to False when Load starts and to True only if Load finishes without an exception;
	''' optMenuBottun_CheckedChanged checks it so focus moves to Picture1 only after startup.
	''' </summary>
	Dim IsInitialize As Boolean
	Dim Img(5) As String
	''' <summary>
	''' Set to True by AddKeiriCmb when the category table returns no rows; the Shown handler then
	''' opens frmEnt_Keiri. Load resets it before AddKeiriCmb can run.
	''' </summary>
	Dim OpenForm As Boolean = False    ''処理対象基本情報が無い場合にサービス区分登録フォームを表示する
	''' <summary>
	''' Holds the name of the last form shown from a menu button and keeps it after that form is
	''' disposed, so the Finally block in comSubMenu_Click can tell whether the year-update form has
	''' just closed.
	''' </summary>
	Private _refreshFrmNm As String
    ''' <summary>
    ''' Form name given to the year-update button; when a form with this name closes,
    ''' comSubMenu_Click rebuilds the category combo and refreshes the MDI parent one extra time.
    ''' </summary>
    Private Const REFRESH_FORM_NAME As String = "frmYear"

	''' <summary>
	''' Reloads everything that depends on the chosen service category: the open processing month,
	''' the closing flags YearHandle and KessanFlag, the report-year label and the date range. Load,
	''' comSubMenu_Click and the closing-menu paths also call it directly with a fresh EventArgs, to
	''' refresh this state after the connection changes.
	''' </summary>
	Public Sub cmbKeiriType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbKeiriType.SelectedIndexChanged
		Dim MibaraiKeiri As Boolean
		Dim wkMibaraiKeiriKubun As String
		Dim iniResult As Integer
		Dim wkFileName As String
		Dim Index As Integer
        Dim FileName As String
        Dim sql As StringBuilder
        Dim rs As ADODB.Recordset

		' An index of -1 means nothing is selected. When the list has entries, the user is warned
		' and the first entry is selected, which raises this event again with a valid index. An
		' empty list just leaves the method.
		If cmbKeiriType.SelectedIndex <> -1 Then
			' The item data holds the category Code stored by AddKeiriCmb. The item text is the
			' display name, which may carry the batch-month suffix.
			BusinessType = VB6.GetItemData(cmbKeiriType, cmbKeiriType.SelectedIndex)
			BusinessName = VB6.GetItemString(cmbKeiriType, cmbKeiriType.SelectedIndex)
		Else
			If cmbKeiriType.Items.Count > 0 Then
				Call MessageBox.Show(Me, "サービス区分が設定されていません。" & vbCrLf & "[各種設定] - [ｻｰﾋﾞｽ区分設定]で設定してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				cmbKeiriType.SelectedIndex = 0
			End If
			Exit Sub
		End If

        ' Finds the newest open month for the category: rows with 処理フラグ False, highest ID first.
        ' BusinessType is numeric, so it is concatenated straight into the SQL.
        sql = New StringBuilder()
        With sql
            .AppendLine("SELECT")
            .AppendLine("  M_月次締.ID,")
            .AppendLine("  M_月次締.Year,")
            .AppendLine("  M_月次締.Month")
            .AppendLine("FROM")
            .AppendLine("  M_月次締")
            .AppendLine("WHERE")
            .AppendLine("  M_月次締.事業区分 = " & BusinessType.ToString())
            .AppendLine("  AND M_月次締.処理フラグ = False")
            .AppendLine("ORDER BY")
            .AppendLine("  M_月次締.ID DESC")
        End With

        rs = New ADODB.Recordset()
        With rs
            Call .Open(sql.ToString(), DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                ' Only the first row is read. When the category has no open month, OperateYear and
                ' OperateMonth keep their earlier values and the MDI labels are left unchanged.
                If Not .EOF Then
                    OperateYear = CInt(.Fields("Year").Value)
                    OperateMonth = CInt(.Fields("Month").Value)
                    ' MdiParent is cast to MDIForm1 without a type check, so this form has to be
                    ' hosted in that parent.
                    CType(MdiParent, MDIForm1).lblKubunName.Text = " 区分名：" + cmbKeiriType.Text
                    CType(MdiParent, MDIForm1).lblOperateMonth.Text = " 処理月：" + OperateYear.ToString + "年 " + OperateMonth.ToString + "月"
                End If
            Finally
                Call .Close()
            End Try
        End With

		' Scans the INI sections KanjyouType0 to KanjyouType9 in Zaimu.INI for a DatabaseName
		' entry. Each path that exists under Data_Folder overwrites wkFileName, so the
		' highest-numbered existing entry wins. If none exists, wkFileName stays empty.
		wkFileName = ""
		wkMibaraiKeiriKubun = ""
		Index = 0

		Do
			' DoEvents keeps the window responsive during the ten INI reads and file checks.
			Application.DoEvents()
			iniResult = GetiniFile("KanjyouType" & Index, "DatabaseName", Data_Folder & "\Zaimu.INI", wkMibaraiKeiriKubun)
			wkMibaraiKeiriKubun = ModuleZaimuShare.TrimNullChar(wkMibaraiKeiriKubun)
			If IO.File.Exists(Data_Folder & wkMibaraiKeiriKubun) Then
				' ChangeExtension with an empty extension keeps the trailing dot, so a name like
				' abc.mdb becomes ABC. here. Appending mdb later rebuilds ABC.mdb for the
				' comparison.
				wkFileName = StrConv(IO.Path.ChangeExtension(IO.Path.GetFileName(wkMibaraiKeiriKubun), ""), VbStrConv.Uppercase) 'DBファイル名取得
				' Drops the first character whenever a backslash still remains in the extracted
				' name.
				If InStr(wkFileName, "\") > 0 Then
					wkFileName = VB.Right(wkFileName, Len(wkFileName) - 1)
				End If
			End If
			Index = Index + 1
		Loop Until Index > 9
		' Only the file-name part of mdbName is compared, and both sides are upper-cased so the
		' match ignores case.
		FileName = IO.Path.GetFileName(mdbName)

		' Closing flags are looked up only when the selected database is DB_NEXT_KAIKEI.MDB or the
		' file found by the INI scan. For any other database, both YearHandle and KessanFlag are
		' cleared.
		If StrConv(FileName, VbStrConv.Uppercase) = StrConv("DB_NEXT_KAIKEI.MDB", VbStrConv.Uppercase) OrElse StrConv(FileName, VbStrConv.Uppercase) = StrConv(wkFileName & "mdb", VbStrConv.Uppercase) Then
			' This only reads Data Source from DB's connection string.
			With New System.Data.Common.DbConnectionStringBuilder With {.ConnectionString = DB.ConnectionString}
				' If DB is connected to a file other than mdbName, it is reopened on mdbName just
				' long enough to read the flags. The Finally block then reopens it on TempMdbName,
				' so after this branch DB points at the temporary next-year database, whatever it
				' pointed at before.
				If StrConv(.Item("Data Source"), VbStrConv.Uppercase) <> StrConv(mdbName, VbStrConv.Uppercase) Then
					DB.Close()
					DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)
					Try
						' This default stays in place if the query throws before either flag is
						' set.
						ModuleZaimu.YearHandle = True
						' This branch looks for any category with 決算処理中 True, not only the
						' selected one.
						sql = New StringBuilder()
						With sql
							.AppendLine("SELECT")
							.AppendLine("  決算処理中")
							.AppendLine("FROM")
							.AppendLine("  M_施設経理区分")
							.AppendLine("WHERE")
							.AppendLine("  決算処理中 = True")
						End With

						rs = New ADODB.Recordset()
						With rs
							Call .Open(sql.ToString(), DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
							Try
								' YearHandle, which enables the year-update button, follows the
								' closing flag only in the last month of the fiscal year and is
								' False otherwise. For example, with FinalDay in month 3,
								' OperateMonth 3 copies the flag and OperateMonth 2 gives False.
								' KessanFlag follows the flag in every month.
								If Not .EOF Then
									If OperateMonth = FinalDay.Month Then
										ModuleZaimu.YearHandle = CBool(.Fields("決算処理中").Value)
									Else
										ModuleZaimu.YearHandle = False
									End If
									ModuleZaimu.KessanFlag = CBool(.Fields("決算処理中").Value)
								Else
									ModuleZaimu.YearHandle = True
									ModuleZaimu.KessanFlag = False
								End If
							Finally
								Call .Close()
							End Try
						End With
					Finally
						' Reopening inside Finally gives a usable connection back even if the flag
						' query fails.
						DB.Close()
						Call DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + ModuleZaimu.TempMdbName)
					End Try
				Else
					' DB already points at mdbName here, so the selected category's own row is
					' read directly by its Code.
					ModuleZaimu.YearHandle = True
					sql = New StringBuilder()
					With sql
						.AppendLine("SELECT")
						.AppendLine("  *")
						.AppendLine("FROM")
						.AppendLine("  M_施設経理区分")
						.AppendLine("WHERE")
						.AppendLine("  Code = " & BusinessType.ToString())
					End With

					rs = New ADODB.Recordset()
					With rs
						Call .Open(sql.ToString(), DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
						Try
							' If the category row is missing, YearHandle stays True and KessanFlag
							' keeps whatever value it had before.
							If Not .EOF Then
								If OperateMonth = FinalDay.Month Then
									ModuleZaimu.YearHandle = CBool(.Fields("決算処理中").Value)
								Else
									ModuleZaimu.YearHandle = False
								End If
								ModuleZaimu.KessanFlag = CBool(.Fields("決算処理中").Value)
							End If
						Finally
							Call .Close()
						End Try
					End With
				End If
			End With
		Else
            ' Databases outside the checked names never count as being in closing.
            ModuleZaimu.YearHandle = False
			ModuleZaimu.KessanFlag = False
		End If
		' A processing month earlier than the fiscal start month belongs to the previous fiscal
		' year. For example, with FirstDay in month 4, month 2 of year Y shows year Y-1, while
		' month 5 shows year Y.
		If OperateMonth < Month(FirstDay) Then
            DispReportYear = (OperateYear - 1).ToString
		Else
            DispReportYear = OperateYear.ToString
		End If
		StartDate = FirstDay
		' EndDate is the day before the same start day one year later, so a start on the 1st of
		' month 4 ends on the last day of month 3 in the following year.
		EndDate = FirstDay.AddYears(1).AddDays(-1)
		' ReportYear chooses the label style. 0 gives the Japanese era year from
		' SeirekiToWarekiYear, 1 gives the year followed by 年度, and any other value keeps the
		' plain year digits.
		If ReportYear = 0 Then
			DispReportYear = SeirekiToWarekiYear(CDate(DispReportYear & "/1/1"))
		ElseIf ReportYear = 1 Then 
			DispReportYear = VB6.Format(DispReportYear & "/1/1", "yyyy年度")
		End If
		' Shows or hides closing options 6 to 9 and resizes the form to match the KessanFlag just
		' loaded.
		Call ViewKessanBottuns(KessanFlag)
		'月次一括更新の場合、未払一括入力、未払明細表印刷、未払一括伝票作成処理を使用可能にする。
		
		MibaraiKeiri = chkMibaraiIkkatu()
		' Options 0 and 6 are the daily-work menus, whose slots 4, 9 and 14 hold the unpaid batch
		' buttons, so their enabled state is recomputed for the newly chosen category.
		If optMenuBottun(0).Checked = True OrElse optMenuBottun(6).Checked = True Then
			Call GetujiIkkatuMibarai(MibaraiKeiri)
		End If
	End Sub


	''' <summary>
	''' Enables or disables the three unpaid batch slots together. It assumes the current menu has
	''' placed buttons in slots 4, 9 and 14.
	''' </summary>
	Private Sub GetujiIkkatuMibarai(ByVal value As Boolean)
		'月次一括更新の場合、未払一括入力、未払明細表印刷、未払一括伝票作成処理を使用可能にする。
		MenuButtons(4).Button.Enabled = value '未払一括入力
		MenuButtons(9).Button.Enabled = value '未払明細表印刷
		MenuButtons(14).Button.Enabled = value '未払一括伝票作成処理
	End Sub

    'UPGRADE_WARNING: イベント comClose.Click は Sub Main の外部から呼び出すことができます。 その他のヘルプについては、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm
    ''' <summary>
    ''' システム終了
    ''' </summary>
	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		' Closing this form ends the application, because FormClosed calls Application.Exit.
		Me.Close()

	End Sub 'comClose_Click

	''' <summary>
	''' Shared Click handler for every comSubMenu_N button wired in Load. The button's Tag holds its
	''' slot number, which picks the MenuButtons entry to open.
	''' </summary>
	Private Sub comSubMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Short = CShort(CType(eventSender, System.Windows.Forms.Button).Tag)
		Dim GoodCondition As Boolean = True 'コマンドボタンクリック時の前処理
		' Painting of the combo and the form is paused while the database and lists may change. It
		' is resumed at SkipCheck and again in the inner Finally.
		Call Redraw(Of System.Windows.Forms.Control)(cmbKeiriType, Me, False)
		' Under the monthly menu, SubMenuMode records which report slot was clicked before the
		' target form opens. Any other slot under that menu sets NORMAL.
		If optMenuBottun(1).Checked Then
			If Index = 0 Then '月次明細
				SubMenuMode = enumMenu.GETUJI_MEISAI
			ElseIf Index = 1 Then '月次残高
				SubMenuMode = enumMenu.GETUJI_ZANDAKA
			ElseIf Index = 4 Then '月次伝票
			ElseIf Index = 5 Then '日記帳印刷
				SubMenuMode = enumMenu.GETUJI_NIKKI
			ElseIf Index = 6 Then '仕訳チェックリスト
				SubMenuMode = enumMenu.GETUJI_SIWAKE
			ElseIf Index = 7 Then '摘要集計
				SubMenuMode = enumMenu.GETUJI_SUMMARY
			ElseIf Index = 10 Then '月次更新
				SubMenuMode = enumMenu.GETUJI_KOSHIN
			Else
				SubMenuMode = enumMenu.NORMAL
			End If

		ElseIf optMenuBottun(2).Checked Then    '年次処理
		ElseIf optMenuBottun(4).Checked Then 
			If Index = 5 Then
			ElseIf Index = 12 Then
			ElseIf Index = 13 Then
			End If
		ElseIf optMenuBottun(5).Checked Then
		ElseIf optMenuBottun(6).Checked Then
            ' The closing menus, options 6 to 9, work on the temporary next-year database. So the
            ' connection is reopened on TempMdbName and the category state is reloaded before the
            ' target opens.
            DB.Close()
            Call DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + ModuleZaimu.TempMdbName)
            cmbKeiriType_SelectedIndexChanged(cmbKeiriType, New System.EventArgs())
		ElseIf optMenuBottun(7).Checked Then
            DB.Close()
            Call DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + ModuleZaimu.TempMdbName)
            cmbKeiriType_SelectedIndexChanged(cmbKeiriType, New System.EventArgs())
		ElseIf optMenuBottun(8).Checked Then
            DB.Close()
            Call DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + ModuleZaimu.TempMdbName)
            cmbKeiriType_SelectedIndexChanged(cmbKeiriType, New System.EventArgs())
		ElseIf optMenuBottun(9).Checked Then
            DB.Close()
            Call DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + ModuleZaimu.TempMdbName)
            cmbKeiriType_SelectedIndexChanged(cmbKeiriType, New System.EventArgs())
		Else 
			' Options without a branch of their own, such as 0 and 3, reset SubMenuMode to NORMAL.
			SubMenuMode = enumMenu.NORMAL
		End If
SkipCheck: 
		Call Redraw(Of System.Windows.Forms.Control)(cmbKeiriType, Me, True)
		If GoodCondition = True Then
			'次に、実行したい機能があるウィンドウの呼び出し プロシージャを実行します。
			''次のプロシージャ コールのラッパーとしてエラー ハンドラを設定します。
			Try
				' The clicked entry is stored in MenuButton before its target is opened.
				MenuButton = MenuButtons(Index)
				' A FormName containing .exe, which in this file is only the netVotes.exe slot, is
				' started as a separate process from the application folder. This method does not
				' wait for that process.
				If MenuButton.FormName.IndexOf(".exe") >= 0 Then
					System.Diagnostics.Process.Start(System.IO.Path.Combine(My.Application.Info.DirectoryPath, MenuButton.FormName))
				Else
					' CallByName reads the My.Forms property with that name, which returns the
					' project's default instance of the form. An unknown name throws, and the
					' Catch below reports it.
					Dim frm As Form = CType(CallByName(My.Forms, MenuButtons(Index).FormName, CallType.Get), Form)

					' The form is shown modally with the MDI parent as its owner, so the code
					' below runs only after it closes.
					Call frm.ShowDialog(Me.MdiParent)
					If frm IsNot Nothing Then
						' Disposing the default instance makes the next My.Forms access create a
						' new form, so each click starts with a fresh window.
						_refreshFrmNm = frm.Name
						frm.Dispose()
					End If

					'会計区分を再構築
					Call Redraw(Of System.Windows.Forms.Control)(cmbKeiriType, Me, False)
					Try
						' Category registration, data selection, backup or restore, and the year
						' update can change the category list or the active database, so after any
						' of them the combo is rebuilt from DB.
						If MenuButtons(Index).FormName = "frmEnt_Keiri" Or _
						    MenuButtons(Index).FormName = "frmSys_DataSelect" Or _
						    MenuButtons(Index).FormName = "frmSysBackup" Or _
						    MenuButtons(Index).FormName = REFRESH_FORM_NAME Then

							Call AddKeiriCmb()
						End If

	                    'サービス区分登録で未払一括の設定をした後 月次処理か決算中月次処理実行時にのコンボリストを更新する
	                    If optMenuBottun(6).Checked = True Or optMenuBottun(7).Checked = True Or optMenuBottun(8).Checked = True Or optMenuBottun(9).Checked = True Then
	                        Call AddKeiriCmb()
	                    End If

						' Reloads the month and closing flags for the current selection, shows
						' this form again, and re-checks the option saved in Temp_OptIndex.
						Call cmbKeiriType_SelectedIndexChanged(cmbKeiriType, New EventArgs)
						Show()
						optMenuBottun(Temp_OptIndex).Checked = True
					Finally
						' After the year-update form closes, the MDI parent gets one extra
						' refresh.
						If _refreshFrmNm = REFRESH_FORM_NAME Then
							Call MdiParent.Refresh()
						End If
						' Painting is resumed inside Finally, so a failure while rebuilding cannot
						' leave the form frozen.
						Call Redraw(Of System.Windows.Forms.Control)(cmbKeiriType, Me, True)
						Call MdiParent.Refresh()
					End Try
				End If
			Catch ex As Exception
				' Any exception while opening the target ends here, including a bad form name or a
				' failed process start, and only its message is shown.
				Call MdiParent.Refresh()
				Call MessageBox.Show(Me, ex.Message)
			End Try
		End If
	End Sub

	''' <summary>
	''' Turns window redrawing for both controls off or on through SetRedraw on their handles. When
	''' turning it back on, both controls are refreshed so that changes made while it was off get
	''' painted. Both arguments share type T, so callers pass them as Control.
	''' </summary>
	Private Sub Redraw(Of T As System.Windows.Forms.Control)(ByVal cmbHndl As T, ByVal frmHndl As T, Optional ByVal IsReStart As Boolean = True)
        Call SetRedraw(cmbHndl.Handle, IsReStart)
        Call SetRedraw(frmHndl.Handle, IsReStart)

		If IsReStart = True Then
			Call cmbHndl.Refresh() 'コンボボックス更新
			Call frmHndl.Refresh() 'フォームが更新
		End If
	End Sub

	''' <summary>
	''' Closing the menu form shuts the whole application down.
	''' </summary>
	Private Sub frmSimpleMenu_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		'UPGRADE_WARNING: アプリケーション コントロールを終了する Close メソッドは、Visual Basic 6.0 の UnloadMode.vbAppControlMenu 値をサポートしません。 その他のヘルプについては、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm
		Call Application.Exit()
	End Sub

	''' <summary>
	''' Calls AllResetLog on a new ClassLoging and lets pending messages run. It then closes the
	''' shared connection only if it is still open, because ADO raises an error when Close is called
	''' on a closed connection.
	''' </summary>
	Private Sub frmSimpleMenu_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim st As New ClassLoging
		Call st.AllResetLog()
		Call Application.DoEvents()
        If DB.State <> ADODB.ObjectStateEnum.adStateClosed Then
            Call DB.Close()
        End If
	End Sub

	''' <summary>
	''' Ctrl+Shift+D opens frmDeleteData modally. The form is disposed afterwards, so the next use
	''' starts with a new instance.
	''' </summary>
	Private Sub frmSimpleMenu_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' Modifier flags sit above bit 16 of KeyData (Shift &H10000, Control &H20000, Alt
		' &H40000). Integer division by &H10000 therefore gives 1 for Shift, 2 for Ctrl and 4 for
		' Alt. Ctrl+Shift+D gives 3, so both flags below are True.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim ShiftFlag As Object = (Shift And 1) > 0 '押Shift
        Dim CtrlFlag As Object = (Shift And 2) > 0  '押Ctrl
		If ShiftFlag And CtrlFlag And KeyCode = System.Windows.Forms.Keys.D Then

			Call frmDeleteData.ShowDialog(Me)
			frmDeleteData.Dispose()
		End If
	End Sub

	''' <summary>
	''' Startup order matters here. Buttons are wired before any option is checked, because checking
	''' option 0 fills MenuButtons. DB_Update runs on both databases before the category state is
	''' read. The empty Finally lets an exception leave the method, and in that case IsInitialize
	''' stays False.
	''' </summary>
	Private Sub frmSimpleMenu_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim DB_Next As ADODB.Connection
        Dim i As Integer

		IsInitialize = False

		Try
			cmbKeiriType.MaxDropDownItems = 16

			OpenForm = False    ''処理対象基本情報が無い場合にサービス区分登録フォームを表示する

			''----------------------------------------------------------------------
			''2007.06.04 コードの見直し
			For i = LBound(MenuButtons) To UBound(MenuButtons)
				' Looks up the button named comSubMenu_ plus the slot number anywhere in the
				' form's control tree. A slot with no matching control is skipped. The slot number
				' goes into Tag for comSubMenu_Click.
				Dim c() As System.Windows.Forms.Control = Me.Controls.Find("comSubMenu_" & i.ToString(), True)
				If c.Length > 0 Then
					MenuButtons(i).Button = DirectCast(c(0), System.Windows.Forms.Button)
					MenuButtons(i).Button.Tag = i
					AddHandler MenuButtons(i).Button.Click, AddressOf comSubMenu_Click
				End If
			Next i
			''----------------------------------------------------------------------

			If Temp_OptIndex = 0 Then
				' With no saved option, option 0 is checked, which raises CheckedChanged and
				' builds the first menu.
				optMenuBottun(0).Checked = True
			End If

			' DB_Update runs on the main connection. If the temporary next-year file exists, it
			' also runs on a separate connection, which is closed right afterwards.
			Call DB_Update(DB)
			If IO.File.Exists(TempMdbName) Then
				DB_Next = New ADODB.Connection
				Call DBOpen(DB_Next, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)
				Call DB_Update(DB_Next)
				Call DB_Next.Close()
			End If


			' Loads the month and flags for the current selection, then sizes the form for
			' KessanFlag.
			Call cmbKeiriType_SelectedIndexChanged(cmbKeiriType, New EventArgs)

			Call ViewKessanBottuns(KessanFlag)
		Finally
		End Try

		IsInitialize = True
	End Sub
	''' <summary>
	''' Refills the category combo from M_施設経理区分 in the current DB, ordered by Code, and then
	''' restores the selection. When IkkatuMonthUpdate under CoData in the INI is 1, categories
	''' whose 一括月次更新 is 1 get (一括月次) appended to their caption.
	''' </summary>
	Friend Sub AddKeiriCmb()
        Dim sql As StringBuilder

		Dim MibaraiKeiri As Boolean
		Dim address As String = ""
		Dim batchupdate As Boolean = False
		Dim IniFileName As String

		IniFileName = Data_Folder & "\Zaimu.INI"
		Call GetiniFile("CoData", "IkkatuMonthUpdate", IniFileName, address)
		Try
			' An empty or non-numeric INI value makes CInt throw. The exception is swallowed and
			' the suffix stays off.
			If CInt(address) = 1 Then batchupdate = True
		Catch ex As Exception
		End Try

		' Layout is paused while items are cleared and re-added, and resumed inside Finally.
		Call cmbKeiriType.SuspendLayout()
		Try
			MibaraiKeiri = False
			Call cmbKeiriType.Items.Clear()

			sql = New StringBuilder()
			With sql
				.AppendLine("SELECT")
				.AppendLine("  Code,")
				.AppendLine("  区分名,")
				.AppendLine("  一括月次更新")
				.AppendLine("FROM")
				.AppendLine("  M_施設経理区分")
				.AppendLine("ORDER BY")
				.AppendLine("  Code")
			End With

			With New ADODB.Recordset
				Call .Open(sql.ToString(), DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
				Try
					If .EOF = False Then
						Do Until .EOF = True
							' Rows with an empty 区分名 are skipped. The Code is stored as item data,
							' and the selection handler reads it back as BusinessType.
							If .Fields("区分名").Value.ToString() <> "" Then
								Dim tmp As String = .Fields("区分名").Value.ToString()
								If batchupdate Then
									' A non-numeric or Null 一括月次更新 counts as 0, so only a numeric
									' 1 adds the suffix.
									If If(IsNumeric(.Fields("一括月次更新").Value), CInt(.Fields("一括月次更新").Value), 0) = 1 Then
										tmp = tmp & "(一括月次)"
									End If
								End If
								Call cmbKeiriType.Items.Add(New VB6.ListBoxItem(tmp, CInt(.Fields("Code").Value)))
							End If
							Call .MoveNext()
						Loop
						' Here MibaraiKeiri only records that the table returned rows, so a
						' selection is restored below.
						MibaraiKeiri = True
					Else
						' When there are no categories at all, the user is told to register one,
						' and OpenForm makes the Shown handler open the registration form.
						Call MessageBox.Show(Me, "サービス区分が設定されていません。[各種設定] - [ｻｰﾋﾞｽ区分設定]で設定してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						OpenForm = True 'サービス区分登録フォームを表示する
					End If
				Finally
					Call .Close()
				End Try
			End With

			If MibaraiKeiri = True Then
				' A BusinessType below 1 means no category has been chosen yet, so the first item
				' is taken, and moving the selection from -1 raises the selection handler.
				' Otherwise, SetComboBox reselects the saved Code.
				If BusinessType < 1 Then
					cmbKeiriType.SelectedIndex = 0
					BusinessType = VB6.GetItemData(cmbKeiriType, cmbKeiriType.SelectedIndex)
					BusinessName = VB6.GetItemString(cmbKeiriType, cmbKeiriType.SelectedIndex)
				Else
					Call SetComboBox(cmbKeiriType, BusinessType)
				End If
			End If
		Finally
			Call cmbKeiriType.ResumeLayout()
		End Try
	End Sub

	''' <summary>
	''' Options 6 to 9 are the closing-period menus and are visible only while a closing is in
	''' progress. The picture strip and the form widen to make room for them: 3670 twips with the
	''' form at 733 pixels, or 1945 twips with the form at 625 pixels. The value is passed ByRef but
	''' is not changed.
	''' </summary>
	Private Sub ViewKessanBottuns(ByRef value As Boolean)
		Dim i As Integer

		For i = 6 To 9
			optMenuBottun(i).Visible = value
		Next 

		If value = True Then
			Picture1.Width = VB6.TwipsToPixelsX(3670)
			Me.Width = 733
		Else
			Picture1.Width = VB6.TwipsToPixelsX(1945)
			Me.Width = 625
		End If
		' Places the button panel 210 twips right of Picture1's right edge. The sum is done in
		' twips and then converted back to pixels.
		panelBottuns.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Picture1.Left) + VB6.PixelsToTwipsX(Picture1.Width) + 210)
	End Sub

	''' <summary>
	''' A negative index colours every option. Any other index colours only that option.
	''' </summary>
	Private Sub MenuButtonsBackColor(ByVal index As Integer, ByVal color As System.Drawing.Color)
		If index < 0 Then
			For i As Integer = 0 To optMenuBottun.Count - 1
				optMenuBottun(i).BackColor = color
			Next
		Else
			optMenuBottun(index).BackColor = color
		End If
	End Sub

	''' <summary>
	''' Rebuilds the button panel for the option just checked. It highlights the option and clears
	''' every slot. It then fills the slots for that menu and switches between the current and
	''' next-year database. Finally it refills the category combo.
	''' </summary>
	Private Sub optMenuBottun_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optMenuBottun.CheckedChanged
        ' CheckedChanged fires both for the option being unchecked and for the one being checked,
        ' and only the checked one does the work. Checked is read late-bound because Option Strict
        ' is Off.
        If Not eventSender.Checked Then Return

        Dim Index As Integer = Me.optMenuBottun.GetIndex(DirectCast(eventSender, System.Windows.Forms.RadioButton))

        MenuButtonsBackColor(-1, System.Drawing.SystemColors.Control)

        ' Options 0 to 5 are the normal menus and get a blue highlight. Options 6 and above are
        ' the closing menus and get a pink one.
        If Index <= 5 Then
            MenuButtonsBackColor(Index, System.Drawing.Color.LightSkyBlue)
        Else
            MenuButtonsBackColor(Index, System.Drawing.Color.MistyRose)
        End If


        Try
            ' The panel stays hidden while the slots are reset and refilled, and it is shown again
            ' only at the end of the Try.
            panelBottuns.Visible = False

            ' Each slot is reset to blank, hidden and enabled, with no target form. A slot that
            ' the case below does not set therefore stays hidden.
            For i As Integer = LBound(MenuButtons) To UBound(MenuButtons)
                MenuButtons(i).Button.Text = ""
                MenuButtons(i).Button.Visible = False
                MenuButtons(i).Button.Enabled = True
                MenuButtons(i).FormName = ""
            Next

            ' Each case fills only the slot numbers it uses. A slot number is also that button's
            ' place on the panel and its Tag value in comSubMenu_Click.
            Select Case Index
                Case enumMenuBottun.Nichijyo, enumMenuBottun.KessantyuNichijyo
                    Dim SelectId As Integer

                    lblTitle.Text = "日 常 業 務"

                    'IDによって振り分けている為　このままだと、追加されたメニュー以降がずれる

                    SelectId = 0
                    MenuButtons(SelectId).Button.Text = "伝票入力"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico101.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmIpt_Denpyo"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 5
                    MenuButtons(SelectId).Button.Text = "決裁依頼書印刷(単票)"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico102.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmDiaryMenu"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 6
                    MenuButtons(SelectId).Button.Text = "決裁依頼書印刷(一覧)"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico103.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmIpt_JudgmentPrint"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 10
                    MenuButtons(SelectId).Button.Text = "決裁処理"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico104.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmIpt_Judgment"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 12
                    MenuButtons(SelectId).Button.Text = "元帳印刷"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico105.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmIpt_Motocyou"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    Dim MibaraiKeiri As Boolean

                    ' The three unpaid batch slots are shown, but they are enabled only when the
                    ' unpaid batch setting belongs to the selected category.
                    MibaraiKeiri = chkMibaraiIkkatu()

                    SelectId = 4
                    MenuButtons(SelectId).Button.Text = "未払一括入力"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico101.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = MibaraiKeiri
                    MenuButtons(SelectId).FormName = "frmIpt_MibaraiIkkatu"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 9
                    MenuButtons(SelectId).Button.Text = "未払明細表印刷"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico103.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = MibaraiKeiri
                    MenuButtons(SelectId).FormName = "frmIpt_MibaraiPrint"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 14
                    MenuButtons(SelectId).Button.Text = "未払一括伝票作成処理"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico101.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = MibaraiKeiri
                    MenuButtons(SelectId).FormName = "frmIpt_CreateMibaraiIkkatu"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                Case enumMenuBottun.Getuji, enumMenuBottun.KessantyuGetuji
                    Dim SelectId As Integer

                    lblTitle.Text = "月 次 業 務"

                    SelectId = 0
                    MenuButtons(SelectId).Button.Text = "月次明細 印刷"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico201.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmMon_Meisai"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    ' Slots 0 and 1 open the same form, and Parameter tells it which print to
                    ' produce.
                    MenuButtons(SelectId).Parameter = frmMon_Meisai.print_Class.Meisai

                    SelectId = 1
                    MenuButtons(SelectId).Button.Text = "月次残高 印刷"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico202.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmMon_Meisai"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = frmMon_Meisai.print_Class.Getuji

                    SelectId = 2
                    MenuButtons(SelectId).Button.Text = "仕訳日記帳印刷"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico203.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmDiaryMenu"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 3
                    MenuButtons(SelectId).Button.Text = "内部取引確認印刷"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico201.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmMon_Exchange"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 4
                    MenuButtons(SelectId).Button.Text = "未収・未払・預り明細"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico201.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmMon_MisyuMeisai"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 4
                    SelectId = 5
                    MenuButtons(SelectId).Button.Text = "月次支払明細表印刷"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico206.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmMon_Bank_0"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 6
                    MenuButtons(SelectId).Button.Text = "銀行振込"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico206.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmMon_Bank_1"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 7
                    MenuButtons(SelectId).Button.Text = "銀行一括支払処理"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico206.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmMon_Bank_2"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 8
                    MenuButtons(SelectId).Button.Text = "税区分分類表"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico209.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmMon_Tax"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 9
                    MenuButtons(SelectId).Button.Text = "摘要集計"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico204.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmMon_OutLine"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter

                    SelectId = 10
                    MenuButtons(SelectId).Button.Text = "法人集計データ作成"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico207.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmMon_BuildData"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 11
                    ' The netVotes.exe slot appears only when that program is in the application
                    ' folder. Its FormName ends in .exe, so comSubMenu_Click starts it as a
                    ' process.
                    If System.IO.File.Exists(My.Application.Info.DirectoryPath + "\netVotes.exe") Then
                        MenuButtons(SelectId).Button.Text = "法人集計起動"
                        MenuButtons(SelectId).Button.Image = My.Resources.netVotes.ToBitmap()
                        MenuButtons(SelectId).Button.Visible = True
                        MenuButtons(SelectId).Button.Enabled = True
                        MenuButtons(SelectId).FormName = "netVotes.exe"
                        MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                        MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                        MenuButtons(SelectId).Parameter = 0
                    Else
                        MenuButtons(SelectId).Button.Visible = False
                    End If

                    SelectId = 13
                    MenuButtons(SelectId).Button.Text = "帳票チェック"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico208.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmMon_Check"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    ''月次更新   2019/01/17 追加
                    SelectId = 14
                    MenuButtons(SelectId).Button.Text = "月次更新"
                    MenuButtons(SelectId).Button.Visible = True
                    ' Under option 1, the monthly update is disabled in the last fiscal month
                    ' while a closing is in progress. Under option 7 it stays enabled.
                    If Index = 1 Then
                        If KessanFlag AndAlso OperateMonth = FinalDay.Month Then
                            MenuButtons(SelectId).Button.Enabled = False
                        Else
                            MenuButtons(SelectId).Button.Enabled = True
                        End If
                    ElseIf Index = 7 Then
                        MenuButtons(SelectId).Button.Enabled = True
                    End If

                    MenuButtons(SelectId).FormName = "frmMon"
                    MenuButtons(SelectId).Button.Image = Nothing
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.MiddleCenter
                    MenuButtons(SelectId).Parameter = 0

                Case enumMenuBottun.Nenji
                    Dim SelectId As Integer

                    lblTitle.Text = "年 次 業 務"

                    SelectId = 0
                    MenuButtons(SelectId).Button.Text = "年次更新"
                    ' YearHandle comes from the selection handler and is False whenever the
                    ' processing month is not the last fiscal month while the database is one the
                    ' closing check covers.
                    MenuButtons(SelectId).Button.Visible = True
                    'ファイル選択コンボが決算処理中のときに、無効にする
                    MenuButtons(SelectId).Button.Enabled = YearHandle
                    ' Using REFRESH_FORM_NAME here makes comSubMenu_Click rebuild the category
                    ' combo and refresh the MDI parent after the year update closes.
                    MenuButtons(SelectId).FormName = REFRESH_FORM_NAME
                    MenuButtons(SelectId).Button.Image = Nothing
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.MiddleCenter
                    MenuButtons(SelectId).Parameter = 0

                Case enumMenuBottun.Bunseki 'Analytical
                    Dim SelectId As Integer

                    lblTitle.Text = "分    析"

                    SelectId = 0
                    MenuButtons(SelectId).Button.Text = "予算管理"
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmAlz_Yosan"
                    MenuButtons(SelectId).Button.Image = Nothing
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.MiddleCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 1
                    MenuButtons(SelectId).Button.Text = "発生額推移"
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmAlz_Change"
                    MenuButtons(SelectId).Button.Image = Nothing
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.MiddleCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 5
                    MenuButtons(SelectId).Button.Text = "消費税"
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmAlz_Tax"
                    MenuButtons(SelectId).Button.Image = Nothing
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.MiddleCenter
                    MenuButtons(SelectId).Parameter = 0

                Case enumMenuBottun.Ent, enumMenuBottun.KessantyuEnt
                    Dim SelectId As Integer

                    ' IsNextDB is False for the normal registration menu and True for its closing
                    ' version.
                    IsNextDB = If(Index = enumMenuBottun.Ent, False, True)
                    lblTitle.Text = "登 録 業 務"

                    ''1 残高登録,  2 予算登録,  5 未払・預金科目登録, 6 科目表印刷, 7摘要辞書登録, 8 支払先口座登録,
                    ''11 ｻｰﾋﾞｽ区分登録, 12 承認印登録

                    SelectId = 0
                    MenuButtons(SelectId).Button.Text = "残高登録"
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmEnt_Zandaka"
                    MenuButtons(SelectId).Button.Image = Nothing
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.MiddleCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 1
                    MenuButtons(SelectId).Button.Text = "予算登録"
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmEnt_Yosan"
                    MenuButtons(SelectId).Button.Image = Nothing
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.MiddleCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 5
                    MenuButtons(SelectId).Button.Text = "未払・預金科目登録"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico504.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmEnt_MibaraiYokin"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 6
                    MenuButtons(SelectId).Button.Text = "科目表印刷"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico505.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmEnt_KamokuList"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 7
                    MenuButtons(SelectId).Button.Text = "摘要辞書登録"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico506.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmIpt_OutLine_Ent"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 8
                    MenuButtons(SelectId).Button.Text = "支払先口座登録"
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmEnt_Bank"
                    MenuButtons(SelectId).Button.Image = Nothing
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.MiddleCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 10
                    ''接続施設設定　追加
                    MenuButtons(SelectId).Button.Text = "自施設名登録"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico508.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmEnt_CoData"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 11
                    MenuButtons(SelectId).Button.Text = "ｻｰﾋﾞｽ区分登録"
                    MenuButtons(SelectId).Button.Visible = True

                    ' Category registration is enabled only from the normal registration menu.
                    If Index = enumMenuBottun.Ent Then '決算中以外
                        MenuButtons(SelectId).Button.Enabled = True
                    Else
                        MenuButtons(SelectId).Button.Enabled = False
                    End If
                    MenuButtons(SelectId).FormName = "frmEnt_Keiri"
                    MenuButtons(SelectId).Button.Image = Nothing
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.MiddleCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 12
                    MenuButtons(SelectId).Button.Text = "承認印登録"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico512.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmEnt_PostName"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                Case enumMenuBottun.HosyuNomal, enumMenuBottun.HosyuKessantyu
                    Dim SelectId As Integer

                    lblTitle.Text = "保   守"

                    SelectId = 0
                    MenuButtons(SelectId).Button.Text = "バックアップ"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico601.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmSysBackup"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    ' Backup and restore open the same form, and Parameter selects the mode.
                    MenuButtons(SelectId).Parameter = frmSysBackup.enumMode.BACKUP

                    SelectId = 1
                    MenuButtons(SelectId).Button.Text = "リストア"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico602.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmSysBackup"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = frmSysBackup.enumMode.RESTORE

                    SelectId = 5
                    MenuButtons(SelectId).Button.Text = "伝票修正"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico603.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmIpt_Denpyo"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 1

                    SelectId = 6
                    MenuButtons(SelectId).Button.Text = "予算入力状態"
                    MenuButtons(SelectId).Button.Image = My.Resources.ico604.ToBitmap()
                    MenuButtons(SelectId).Button.Visible = False
                    MenuButtons(SelectId).FormName = "frmSys_Yosan"
                    MenuButtons(SelectId).Button.ImageAlign = ContentAlignment.TopCenter
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.BottomCenter
                    MenuButtons(SelectId).Parameter = 0

                    ''*1 科目定義,  11 データの選択, 20次年度データ更新
                    MenuButtons(SelectId).Button.Text = "科目定義"
                    ' Slot 6 is set up a second time here, so its final state is the 科目定義 button
                    ' pointing at frmEnt_KamokuSet, visible and enabled.
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).Button.Enabled = True
                    MenuButtons(SelectId).FormName = "frmEnt_KamokuSet"
                    MenuButtons(SelectId).Button.Image = Nothing
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.MiddleCenter
                    MenuButtons(SelectId).Parameter = 0

                    SelectId = 11
                    MenuButtons(SelectId).Button.Text = "データの選択"
                    MenuButtons(SelectId).Button.Visible = True
                    MenuButtons(SelectId).FormName = "frmSys_DataSelect"
                    MenuButtons(SelectId).Button.Image = Nothing
                    MenuButtons(SelectId).Button.TextAlign = ContentAlignment.MiddleCenter
                    ''2015/03/26 追加
                    If UserType < 2 Then
                        ' A UserType below 2 disables slots 3 and 4; a value of 2 or more enables
                        ' them.
                        MenuButtons(3).Button.Enabled = False
                        MenuButtons(4).Button.Enabled = False
                    Else
                        MenuButtons(3).Button.Enabled = True
                        MenuButtons(4).Button.Enabled = True
                    End If

                    ' Option 9 adds the next-year data update in slot 12. For other options, the
                    ' Parameter line below applies to slot 11.
                    If Index = 9 Then
                        SelectId = 12
                        MenuButtons(SelectId).Button.Text = "次年度データ更新"
                        MenuButtons(SelectId).Button.Visible = True
                        MenuButtons(SelectId).Button.Enabled = True
                        MenuButtons(SelectId).FormName = "frmSys_UpdateNextDB"
                        MenuButtons(SelectId).Button.Image = Nothing
                        MenuButtons(SelectId).Button.TextAlign = ContentAlignment.MiddleCenter
                    End If
                    MenuButtons(SelectId).Parameter = 0

            End Select

            'ファイル選択コンボの切り替え
            If Index < 6 Then
                ' Options below 6 work on the current database. DB is closed and
                ' MDIForm1.ConnectionDatabase is called with NowDB only when the status is not
                ' already NowDB. A wait cursor is shown meanwhile and reset in Finally.
                If DBSelectStatus <> enumDBSelect.NowDB Then
                    ''一般メニュー
                    DBSelectStatus = enumDBSelect.NowDB
                    DB.Close()

                    Me.Cursor = Cursors.WaitCursor
                    Try
                        MDIForm1.ConnectionDatabase(ModuleZaimu.enumDBSelect.NowDB)
                    Finally
                        Me.Cursor = Cursors.Default
                    End Try
                End If
            ElseIf (System.IO.File.Exists(ModuleZaimu.TempMdbName) OrElse frmSys_InitializNextDB.MakeTempDB() = ErrorFlag.Ok) AndAlso DBSelectStatus <> enumDBSelect.NextDB Then
                ''##31 次年度データ作成がまだならば上の条件で先に作成し、作成できた場合のみ切り替える
                DBSelectStatus = enumDBSelect.NextDB
                ' Options 6 and above need the next-year file. If the file is missing, MakeTempDB
                ' is called to create it. The switch to NextDB happens only when the file exists
                ' or creation returns Ok, and only if the status is not already NextDB. If
                ' creation fails, the connection is left as it was.
                DB.Close()

                Me.Cursor = Cursors.WaitCursor
                Try
                    MDIForm1.ConnectionDatabase(ModuleZaimu.enumDBSelect.NextDB)
                Finally
                    Me.Cursor = Cursors.Default
                End Try
            End If


            '事業区分選択用のコンボボックスのポピュレイトを実行する関数
            AddKeiriCmb()

            ' The category list has just been rebuilt from whichever database is now connected.
            ' Temp_OptIndex keeps this option so that comSubMenu_Click can re-check it after a
            ' form closes.
            Temp_OptIndex = Index   'シングルクリック時は自動的にクリック時のフォームを開く
            panelBottuns.Visible = True
        Finally
            MdiParent.Refresh()
        End Try
        ' Focus moves to Picture1 only once Load has finished.
        If IsInitialize Then
            Call Picture1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' 未払い一括入力有り？
    ''' </summary>
    Private Function chkMibaraiIkkatu() As Boolean
        ' Returns True only when the module's unpaid batch flag is on and its category code equals
        ' the selected BusinessType. For example, with MibaraiKeiriKubun 2, category 2 gives True
        ' and category 3 gives False.
        Dim Chk_Mibarai As Boolean = False

        If ModuleZaimu.MibaraiKeiri = True Then
            If ModuleZaimu.MibaraiKeiriKubun = ModuleZaimu.BusinessType Then
                Chk_Mibarai = True
            End If
        End If

        Return Chk_Mibarai

    End Function

    Private Sub frameBottuns_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panelBottuns.Paint
        ' Draws a flat 3D border around the panel's client area on every paint. sender is used
        ' late-bound to reach ClientRectangle.
        System.Windows.Forms.ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, Windows.Forms.Border3DStyle.Flat, Windows.Forms.Border3DSide.Middle)
    End Sub

    Private Sub frmSimpleMenu_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim st As New ClassLoging

        ' Calls SetLog with MENU_FORM and -1 for the other two arguments each time the form is
        ' shown.
        st.SetLog(enumMenu.MENU_FORM, -1, -1)

        ' OpenForm is set by AddKeiriCmb when no categories exist, so the registration form opens
        ' as soon as the menu is visible.
        If OpenForm Then   ''サービス区分登録画面(frmEnt_Keiri)を開く
            Call frmEnt_Keiri.ShowDialog(Me)
        End If
    End Sub

    ''' <summary>
    ''' MDI配置されたアプリケーションの適正位置に配置する
    ''' </summary>
    Private Sub CenterMDI()
        ' Does nothing unless the parent is MDIForm1. Left simplifies to (WorkingArea.Width -
        ' Width) / 2, so a 1920-pixel work area and a 733-pixel form give 593.5, stored as 594.
        ' Top centres the form within the screen height minus the parent's PanelTop, then
        ' subtracts the height the work area lacks. For example, screen 1080, work area 1040,
        ' PanelTop 100 and form 500 give (1080-100-500)/2 - 40 = 200.
        If TypeOf MdiParent Is MDIForm1 Then
            Dim pare As MDIForm1 = CType(MdiParent, MDIForm1)

            With Me
                .Left = (pare.Width - (pare.Width - System.Windows.Forms.SystemInformation.WorkingArea.Width) - .Width) / 2
                .Top = ((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - pare.PanelTop.Height) - .Height) / 2 - (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - System.Windows.Forms.SystemInformation.WorkingArea.Height)
            End With
        End If
    End Sub

End Class
