' Imports each facility's CSV files from a chosen folder into the database inside one ADODB
' transaction, and shows the folder's facilities beside those already imported. The left list is
' built from the first row of each ZI*.CSV file, with a processing year read from that facility's
' ZM, ZS or ZT file; the right list mirrors T_取込履歴. comStart_Click asks through frmMessage whether
' to clear everything or clear per facility, loads every listed facility's files, records one
' history row per facility and one per folder, and commits unless AllClearData or AddCSV reported
' a failure or an exception was thrown. Folder history in M_取込履歴 fills the combo box, newest
' first. On close the form saves its sort keys and makes sure M_集計 has an output row for every
' facility with a nonzero accounting code.
Imports ADODB
Imports System.Text

Partial Friend Class frmData_Input
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' True only while frmData_Input_Load fills the controls; it is set back to False at the end of
	''' the load block.
	''' </summary>
	Private FormLoadNow As Boolean		'ロード中F
	Private InputMode As Integer		'取込みモード

	'ListViewコントロールにカラム追加
	Dim LV_0 As ColumnHeader
	Dim LV_1 As ColumnHeader
	Dim LV_2 As ColumnHeader
	Dim LV_3 As ColumnHeader

	Private Drivename(7) As String

	''' <summary>
	''' Written to the registry under LIST_VIEW by frmData_Input_FormClosing.
	''' </summary>
	Private ListViewSortKey_1 As Integer 'ソートキー:1
	Private ListViewSortKey_2 As Integer 'ソートキー:2

	Dim StartFlag As Boolean			'開始フラグ
	''' <summary>
	''' Comparer for ListViewSrc; its ColumnModes are set on load so each column sorts by its own
	''' data type, and ListViewSrc_ColumnClick changes only its Column.
	''' </summary>
	Dim ListViewSrcItemSorter As ListViewItemComparer

	''' <summary>
	''' Reset at the start of each import and set when a clear or a CSV load returns nonzero; at the
	''' end of comStart_Click it decides between rollback and commit.
	''' </summary>
	Public CancelFlag As Boolean

	''' <summary>
	''' One imported facility: its code, its name and its processing year, which carries the 年度
	''' suffix when a year was found.
	''' </summary>
	Private Structure stInput
		Dim DataId As Integer
		Dim DataYear As String
		Dim DataName As String
	End Structure

	''' <summary>
	''' Row model shared by DispListViewSrc and DispListViewDest; code, name, year and date become
	''' the four list columns.
	''' </summary>
	Private Structure stSisetu
		Dim SisetuCode As Integer		'施設コード
		Dim SisetuName As String		'施設名
		Dim KeiriCode As Integer		'経理COde
		Dim FileDate As Date			'ファイル時刻
		Dim SyoriNendo As String		'処理年度
	End Structure

	Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
		'フォームの移動を禁止する(WM_SYSCOMMAND / SC_MOVE)
		If m.Msg = &H112 And (m.WParam.ToInt32() And &HFFF0) = &HF010 Then
			' Returning without calling MyBase.WndProc discards the move command, so the form
			' stays where load and Shown placed it.
			Exit Sub
		End If
		'タイトルバーのダブルクリックを無効にする(WM_NCLBUTTONDBLCLK)
		If m.Msg = &HA3 Then
			Exit Sub
		End If
		' Every other message gets the normal form handling.
		MyBase.WndProc(m)
	End Sub

	Private Sub cmbFolderName_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbFolderName.SelectedIndexChanged
		DispListViewSrc()
	End Sub

	Private Sub cmbFolderName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbFolderName.KeyPress
		' Enter is ASCII 13; the key is handed back unchanged, and only a code of 0 would mark it
		' handled.
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

		'Enterキーで一覧を表示
		If KeyAscii = 13 Then
			DispListViewSrc()
		End If

		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		Me.Close()
		Me.Dispose()
	End Sub

	'フォルダ参照
	Private Sub comSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comSearch.Click
		Dim DataPath As String = cmbFolderName.Text
		' frmGetData is 007's: its default instance does not cross the assembly, so one is made here.
		Dim frmGetData As New frmGetData
		frmGetData.SetDataPath(DataPath)

		If frmGetData.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
			cmbFolderName.Text = frmGetData.GetDataPath
			' The chosen path goes through cmbFolderName_Leave before the refresh, so it is
			' trimmed and ends in a backslash.
			cmbFolderName_Leave(cmbFolderName, New System.EventArgs())
			DispListViewSrc()
		End If
	End Sub

	''' <summary>
	''' Only sets the combo text; the source list is not rebuilt here.
	''' </summary>
	Public Sub SetPath(ByRef DataPath As Object)
		cmbFolderName.Text = DataPath
	End Sub

	'取込み済み一覧から施設コードの行番号を取得する
	Private Function CheckListItemNo(ByVal SisetuCode As Integer) As Integer
		' -1 means not found. The loop does not stop at a match, so with duplicate codes the last
		' row wins, and a non-numeric ID cell makes CInt throw.
		Dim ItemNo As Integer = -1
		Dim i As Integer
		Dim Code As Integer

		For i = 0 To ListViewDest.Items.Count - 1
			Code = CInt(ListViewDest.Items(i).SubItems(0).Text)
			If Code = SisetuCode Then
				ItemNo = i
			End If
		Next i

		Return ItemNo
	End Function

	'取込み開始
	Private Sub comStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comStart.Click
		Dim FileList As New ArrayList
		Dim DataPath As String
		Dim ret As Integer
		Dim FileName As String
		Dim InputData As stInput
		Dim Result As System.Windows.Forms.DialogResult
		Dim cnRecordset As ADODB.Recordset
		Dim SqlString As StringBuilder
		Dim InputList As New ArrayList

		CancelFlag = False

		DataPath = cmbFolderName.Text.Trim
		InputData = Nothing

		If Trim(DataPath) = "" Then
			MsgBox("取込みデータの場所を指定してください。", MsgBoxStyle.Critical, Me.Text)
			cmbFolderName.Focus()
			Exit Sub
		End If

		'フォルダが存在しない場合
		If System.IO.Directory.Exists(DataPath) = False Then
			MsgBox("指定されたフォルダはみつかりませんでした。", MsgBoxStyle.Critical, Me.Text)
			Exit Sub
		End If

		' Lets CSV names be appended directly, so C:\data becomes C:\data\ before a file name is
		' added.
		If DataPath.Last <> "\" Then DataPath &= "\"

		Dim Item As ListViewItem
		Dim SisetuCode As Integer
		Dim MessageText As String
		Dim CsvFile As String

		'取込み対象ファイルの一覧
		For Each FileName In GetCsvFiles(cmbFolderName.Text, "Z*.csv")
			' GetCsvFiles receives the untrimmed combo text, so removing that text from each
			' result leaves the bare file name; only the list's count is checked below.
			FileName = FileName.Replace(cmbFolderName.Text, "")
			FileList.Add(FileName)
		Next FileName

		FileList.Sort()

		If FileList.Count = 0 Then
			MsgBox("取込むデータはみつかりませんでした。", MsgBoxStyle.Critical, Me.Text)
			Exit Sub
		End If

		' OK clears all imported data and the import history first, No clears per facility inside
		' the loop, and Cancel stops before anything is touched; any other result clears nothing.
		Result = frmMessage.ShowDialog()
		If Result = System.Windows.Forms.DialogResult.Cancel Then
			Exit Sub
		End If

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		' Everything from here on, the clears included, is one transaction, ended by the commit or
		' rollback at the bottom or by the Catch below.
		DB.BeginTrans()

		StartFlag = True

		'全データクリア
		If Result = System.Windows.Forms.DialogResult.OK Then
			' A nonzero return counts as failure; CancelFlag then skips the load and leads to the
			' rollback at the end.
			ret = AllClearData()
			If ret <> 0 Then
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
				MsgBox("データ取込みでエラーが発生しました。" & vbCr & "データ取込み処理を中止します。" & vbCr & "データは取込み前に戻ります。", MsgBoxStyle.Critical, Me.Text)
				CancelFlag = True
			End If

			If Not CancelFlag Then
				SqlString = New StringBuilder
				SqlString.AppendLine("DELETE FROM T_取込履歴")
				DB.Execute(SqlString.ToString)
			End If
		End If

		If Not CancelFlag Then
			' Disabled so a second import cannot start while the progress window is up; the
			' Finally turns it back on.
			Me.Enabled = False

			frmProgress.Text = "取込進行状況"
			frmProgress.ProgressBar1.Minimum = 0
			' The bar takes one step per CSV prefix per listed facility. With 12 facilities and 8
			' prefixes, the maximum is 96.
			frmProgress.ProgressBar1.Maximum = ListViewSrc.Items.Count * CsvFiles.Count
			frmProgress.ProgressBar1.Value = 0
			frmProgress.Show(Me)

			Try
				' Counted once per started import, before any facility is processed.
				DataInputCount += 1

				For Each Item In ListViewSrc.Items
					' Once the progress window's Cancel is set, the remaining facilities are
					' skipped while the loop runs to its end, and what was loaded so far is still
					' committed unless CancelFlag is set.
					If Not frmProgress.Cancel Then
						MessageText = "法人集計データの取込中です．．．" & vbCrLf
						MessageText = MessageText & "取込施設 ===> " & Item.SubItems(1).Text
						frmProgress.lblTitle.Text = MessageText

						' Column 0 holds the facility code read from the ZI file's first row.
						SisetuCode = CInt(Item.SubItems(0).Text)

						'施設単位のデータクリア
						If Result = System.Windows.Forms.DialogResult.No Then
							' Only in per-facility mode; this code's old rows are cleared just
							' before its files are loaded.
							ret = CodeClearData(SisetuCode)
						End If

						For Each CsvFile In CsvFiles
							' Setting Value above Maximum throws, so each step is guarded.
							If frmProgress.ProgressBar1.Value < frmProgress.ProgressBar1.Maximum Then
								frmProgress.ProgressBar1.Value += 1
								frmProgress.Refresh()
							End If

							' The path is DataPath, the CsvFiles entry and the code padded to
							' three digits, so code 7 gives the folder, the entry and 007.csv. A
							' nonzero result only sets CancelFlag; the remaining files and
							' facilities are still walked, and the rollback waits until the end.
							ret = AddCSV(DataPath & CsvFile & SisetuCode.ToString("000") & ".csv")
							If ret <> 0 Then
								System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
								MsgBox("データ取込みでエラーが発生しました。" & vbCr & "データ取込み処理を中止します。" & vbCr & "データは取込み前に戻ります。", MsgBoxStyle.Critical, Me.Text)
								CancelFlag = True
							End If
						Next CsvFile

						InputData.DataId = SisetuCode
						InputData.DataName = Item.SubItems(1).Text
						' The year falls back from M_残高 to the two later lookups, and the first
						' non-empty one is used; a found year such as 2023 is stored as 2023年度.
						InputData.DataYear = GetZandakaNendo(SisetuCode)
						If InputData.DataYear = "" Then
							InputData.DataYear = GetSyunyuNendo(SisetuCode)
						End If
						If InputData.DataYear = "" Then
							InputData.DataYear = GetSisyutuNendo(SisetuCode)
						End If
						If Trim(InputData.DataYear) <> "" Then
							InputData.DataYear = InputData.DataYear & "年度"
						End If

						InputList.Add(InputData)

						'取込履歴の更新
						SqlString = New StringBuilder
						' Upsert of this facility's row in T_取込履歴, keyed by ID; the keyset,
						' pessimistic cursor lets AddNew and Update write through it.
						SqlString.AppendLine("SELECT")
						SqlString.AppendLine("  *")
						SqlString.AppendLine("FROM")
						SqlString.AppendLine("  T_取込履歴")
						SqlString.AppendLine("WHERE")
						SqlString.AppendLine("  ID = " & SisetuCode.ToString)

						cnRecordset = New ADODB.Recordset
						cnRecordset.Open(SqlString.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
						Try
							If cnRecordset.EOF Then
								cnRecordset.AddNew()
								cnRecordset.Fields("ID").Value = SisetuCode
							End If
							cnRecordset.Fields("施設名").Value = Item.SubItems(1).Text
							' Column 3 holds the ZI file's last write time as displayed; text that
							' does not parse as a date is stored as NULL.
							If IsDate(Item.SubItems(3).Text) Then
								cnRecordset.Fields("取込み日付").Value = Item.SubItems(3).Text
							Else
								cnRecordset.Fields("取込み日付").Value = DBNull.Value
							End If
							cnRecordset.Fields("処理年度").Value = Trim(InputData.DataYear)
							cnRecordset.Update()
						Finally
							cnRecordset.Close()
						End Try
					End If
				Next Item
			Catch
				' An error that stops the import undoes everything since BeginTrans.
				DB.RollbackTrans()
				' Rethrown after the rollback, so neither the folder history nor the commit below
				' runs for this error.
				Throw
			Finally
				' Runs on success and on error, so the progress window closes and the form becomes
				' usable again.
				frmProgress.Close()
				Me.Enabled = True
			End Try
		End If

		If Not CancelFlag Then
			'フォルダ履歴の更新
			SqlString = New StringBuilder
			SqlString.AppendLine("SELECT")
			SqlString.AppendLine("  *")
			SqlString.AppendLine("FROM")
			SqlString.AppendLine("  M_取込履歴")
			SqlString.AppendLine("WHERE")
			' Quotes are doubled so a folder name containing ' stays a valid SQL literal.
			SqlString.AppendLine("  FileName='" & DataPath.Replace("'", "''") & "'")

			cnRecordset = New ADODB.Recordset
			cnRecordset.Open(SqlString.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
			Try
				If Not cnRecordset.EOF Then
					' Date and Time are stored as zero-padded text, so the DESC sort used for the
					' combo lists the newest entry first: 2024/05/01 sorts above 2024/04/30.
					cnRecordset.Fields("Date").Value = Now.ToString("yyyy/MM/dd")
					cnRecordset.Fields("Time").Value = Now.ToString("HH:mm:ss")
					cnRecordset.Update()
				Else
					cnRecordset.AddNew()
					cnRecordset.Fields("FileName").Value = cmbFolderName.Text
					cnRecordset.Fields("Date").Value = Now.ToString("yyyy/MM/dd")
					cnRecordset.Fields("Time").Value = Now.ToString("HH:mm:ss")
					cnRecordset.Update()
				End If
			Finally
				cnRecordset.Close()
			End Try

			SqlString = New StringBuilder
			SqlString.AppendLine("SELECT")
			SqlString.AppendLine("  *")
			SqlString.AppendLine("FROM")
			SqlString.AppendLine("  M_取込履歴")
			SqlString.AppendLine("ORDER BY")
			SqlString.AppendLine("  Date DESC,Time DESC")

			cnRecordset = New ADODB.Recordset
			cnRecordset.Open(SqlString.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
			Try
				' The combo is refilled from M_取込履歴, newest folder first, with the same query as
				' on load.
				cmbFolderName.SuspendLayout()
				Try
					cmbFolderName.Items.Clear()
					While Not cnRecordset.EOF
						If Not IsDBNull(cnRecordset.Fields("FileName").Value) Or cnRecordset.Fields("FileName").Value <> "" Then
							cmbFolderName.Items.Add(cnRecordset.Fields("FileName").Value)
						End If
						cnRecordset.MoveNext()
					End While
				Finally
					cmbFolderName.ResumeLayout()
				End Try
			Finally
				cnRecordset.Close()
			End Try

			'取込み先表示
			DispListViewDest()

			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

			' The caption changes to offer the next import, which runs through this same handler.
			comStart.Text = "次を取込む"
			MessageBox.Show(Me, "取込みは完了しました!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If

		' Reached after a normal run or a reported failure; an exception has already rolled back
		' and left through the Throw above.
		If CancelFlag Then
			DB.RollbackTrans()
		Else
			DB.CommitTrans()
		End If

		Me.Enabled = True
	End Sub

	Private Sub frmData_Input_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		'最大表示MDIコントロール設定
		ModuleApplication.MaxMDIChild = True

		StartFlag = False

		'ダブルバッファ設定
		SetDoubleBuffered(ListViewSrc)
		'ListView設定
		'デフォルトでのビュースタイル設定
		ListViewSrc.View = View.Details
		'ラベルの編集を許可しない
		ListViewSrc.LabelEdit = False
		'ラベル編集時にラベルを折り返さない
		ListViewSrc.LabelWrap = False

		'ダブルバッファ設定
		SetDoubleBuffered(ListViewDest)
		'ListView設定
		'デフォルトでのビュースタイル設定
		ListViewDest.View = View.Details
		'ラベルの編集を許可しない
		ListViewDest.LabelEdit = False
		'ラベル編集時にラベルを折り返さない
		ListViewDest.LabelWrap = False

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		Try
			'フォームロード中
			FormLoadNow = True
			'モードセット
			InputMode = 0
			' With an empty path, the DispListViewSrc call below returns at once, so the left list
			' stays empty until a folder is chosen.
			cmbFolderName.Text = ""

			'ｶﾗﾑ追加
			LV_0 = ListViewSrc.Columns.Add("ID", 40, HorizontalAlignment.Right)
			' The order ID, name, year, date is relied on by the SubItems indexes 0, 1 and 3 in
			' comStart_Click and must match the four ColumnModes set below.
			LV_1 = ListViewSrc.Columns.Add("施設名", 266, HorizontalAlignment.Left)
			LV_2 = ListViewSrc.Columns.Add("処理年度", 65, HorizontalAlignment.Left)
			LV_3 = ListViewSrc.Columns.Add("更新日時", 134, HorizontalAlignment.Left)

			'リストビュー処理クラスのインスタンスを作成する
			ListViewSrcItemSorter = New ListViewItemComparer
			'各列のデータ型を設定する
			ListViewSrcItemSorter.ColumnModes = New ListViewItemComparer.ComparerMode() {ListViewItemComparer.ComparerMode.Integer, ListViewItemComparer.ComparerMode.String, ListViewItemComparer.ComparerMode.String, ListViewItemComparer.ComparerMode.DateTime}

			'リストビューを任意の列を基準に並べ替えるようにする
			ListViewSrc.ListViewItemSorter = ListViewSrcItemSorter

			'ソース側表示
			DispListViewSrc()

			'ｶﾗﾑ追加
			LV_0 = ListViewDest.Columns.Add("ID", 40, HorizontalAlignment.Right)
			' ListViewDest gets the same layout; the LV_ fields are simply overwritten with these
			' headers.
			LV_1 = ListViewDest.Columns.Add("施設名", 266, HorizontalAlignment.Left)
			LV_2 = ListViewDest.Columns.Add("処理年度", 65, HorizontalAlignment.Left)
			LV_3 = ListViewDest.Columns.Add("更新日時", 134, HorizontalAlignment.Left)

			Dim SqlString As New StringBuilder

			SqlString.AppendLine("SELECT")
			SqlString.AppendLine("  *")
			SqlString.AppendLine("FROM")
			SqlString.AppendLine("  M_取込履歴")
			SqlString.AppendLine("ORDER BY")
			SqlString.AppendLine("  Date DESC,Time DESC;")

			Dim cnRecordset As New ADODB.Recordset

			' Forward-only and read-only are enough, because the rows are only copied into the
			' combo.
			cnRecordset.Open(SqlString.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
			Try
				'フォルダ履歴をコンボに表示
				cmbFolderName.Items.Clear()
				While Not cnRecordset.EOF
					If Not IsDBNull(cnRecordset.Fields("FileName").Value) Or cnRecordset.Fields("FileName").Value <> "" Then
						cmbFolderName.Items.Add(cnRecordset.Fields("FileName").Value)
					End If
					cnRecordset.MoveNext()
				End While
			Finally
				cnRecordset.Close()
			End Try

			'取込み先表示
			DispListViewDest()
			'フォームロード中
			FormLoadNow = False
		Finally
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		End Try

		With Me
			' Fills the main MDI window's client area; frmData_Input_Shown repeats this with the
			' MdiClient size once the form is visible.
			.Left = 0
			.Top = 0
			.Height = MDIFormMain.ClientRectangle.Height
			.Width = MDIFormMain.ClientRectangle.Width
		End With


	End Sub

	Private Sub frmData_Input_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' The close is never cancelled here; the flag is read and written back unchanged.
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim Source_Recordset As Recordset
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

		'ListView アイテムの選択行
		SaveSetting(My.Application.Info.AssemblyName, "LIST_VIEW", "SORT_KEY_1", CStr(ListViewSortKey_1))
		' Both keys are stored under the assembly name in the Visual Basic settings area of the
		' registry.
		SaveSetting(My.Application.Info.AssemblyName, "LIST_VIEW", "SORT_KEY_2", CStr(ListViewSortKey_2))

		Dim SqlString As New StringBuilder
		SqlString.AppendLine("SELECT")
		SqlString.AppendLine("  *")
		SqlString.AppendLine("FROM")
		SqlString.AppendLine("  M_集計")
		SqlString.AppendLine("WHERE")
		SqlString.AppendLine("  種別 = 0")

		Source_Recordset = New ADODB.Recordset
		With Source_Recordset
			' Opened with a keyset, pessimistic cursor so that Filter and AddNew can work on the
			' 種別 0 rows of M_集計.
			.Open(SqlString.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
			Try

				SqlString = New StringBuilder

				SqlString.AppendLine("SELECT")
				SqlString.AppendLine("  Code,")
				SqlString.AppendLine("  経理区分Code")
				SqlString.AppendLine("FROM")
				SqlString.AppendLine("  M_施設情報")
				SqlString.AppendLine("WHERE")
				SqlString.AppendLine("  経理区分Code <> 0")
				SqlString.AppendLine("ORDER BY")
				SqlString.AppendLine("  Code,")
				SqlString.AppendLine("  経理区分Code")

				Dim cnRecordset As Recordset = New ADODB.Recordset
				With cnRecordset
					.Open(SqlString.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
					Try
						'印刷対象のレコードを残高として追加する
						If Not .EOF Then
							Do
								' Filter narrows the open recordset to one facility and accounting
								' code. A RecordCount of 0 means that pair has no output row yet,
								' so one is added with 出力 True. Existing rows are left alone, so
								' closing again adds no duplicates.
								Source_Recordset.Filter = "施設ID=" & .Fields("Code").Value & " AND 経理区分ID=" & .Fields("経理区分Code").Value
								If Source_Recordset.RecordCount = 0 Then
									'見つかっていない場合は新規出力追加
									Source_Recordset.AddNew()
									Source_Recordset.Fields("施設ID").Value = .Fields("Code").Value
									Source_Recordset.Fields("経理区分ID").Value = .Fields("経理区分Code").Value
									Source_Recordset.Fields("出力").Value = True
									Source_Recordset.Fields("種別").Value = 0
									Source_Recordset.Update()
								End If
								.MoveNext()
							Loop Until .EOF
						End If
					Finally
						.Close()
						cnRecordset = Nothing
					End Try
				End With

			Finally
				.Close()
				Source_Recordset = Nothing
			End Try
		End With

		GetStartFinalDay(StartDay, FinalDay, -1)

		MainFormActive()

		eventArgs.Cancel = Cancel
	End Sub

	'フォルダ指定コンボ
	Private Sub cmbFolderName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbFolderName.Leave
		' Normalises the path: C: becomes C:\ and C:\data becomes C:\data\, while blank text is
		' left as is. After the first branch the text already ends in a backslash, so the second
		' check adds nothing.
		If Trim(cmbFolderName.Text) <> "" Then
			'一番右が
			If Microsoft.VisualBasic.Right(cmbFolderName.Text, 1) = ":" Then
				cmbFolderName.Text = Trim(cmbFolderName.Text) & "\"
			Else
				cmbFolderName.Text = Trim(cmbFolderName.Text)
			End If
			'一番右が\で無ければ追加
			If Microsoft.VisualBasic.Right(cmbFolderName.Text, 1) <> "\" Then
				cmbFolderName.Text = cmbFolderName.Text & "\"
			End If
		End If

	End Sub

	Private Sub DispListViewSrc()
		' The trimmed copy with a trailing backslash is used for the existence check and for
		' opening files, while GetCsvFiles still receives the raw combo text.
		Dim cmbPath As String = cmbFolderName.Text.Trim

		If cmbPath = "" Then
			Exit Sub
		End If

		If cmbPath.Last <> "\" Then cmbPath &= "\"


		'フォルダが存在しない場合
		If System.IO.Directory.Exists(cmbPath) = False Then
			' A missing folder empties the list before the message, so stale rows are not shown.
			ListViewSrc.Items.Clear()
			MessageBox.Show("指定されたフォルダはみつかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		Dim ListView As ListView = ListViewSrc
		Dim buf_file() As String
		Dim SysFile As Date
		Dim SisetuFile As String
		Dim SisetuInfo As stSisetu

		buf_file = GetCsvFiles(cmbFolderName.Text, "ZI*.CSV")

		' With no ZI files, the list keeps whatever it showed before.
		If buf_file.Count = 0 Then Exit Sub

		ListView = Nothing


		' ReDim with Count gives indexes 0 to Count, one more slot than there are files.
		ReDim ModuleDataInput.DeleteDate(buf_file.Count)

		'File Time-Stump処理
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		Me.ListViewSrc.SuspendLayout()
		Try
			'リストビューを空に
			ListViewSrc.Items.Clear()
			ListViewSrc.View = View.Details
			'ラベルの編集を許可しない
			ListViewSrc.LabelEdit = False
			'ラベル編集時にラベルを折り返さない
			ListViewSrc.LabelWrap = False

			If buf_file.Count > 0 Then
				For Each SisetuFile In buf_file
					'***************************************
					'施設ヘッダーの読み込み
					'***************************************
					'施設ファイル名
					SisetuFile = System.IO.Path.GetFileName(SisetuFile)
					'先頭がZ2右揃えで残り10桁
					If StrConv(SisetuFile.Substring(0, 2), VbStrConv.Uppercase) = "ZI" Then
						' The ZI file's last write time becomes the 更新日時 column and, on import,
						' the 取込み日付 field.
						SysFile = System.IO.File.GetLastWriteTime(cmbPath & SisetuFile)

						'初期化
						SisetuInfo = Nothing
						' Only the first row is read: field 0 is the facility code and field 1 the
						' name. Any failure is swallowed, and the row is still added with what was
						' filled so far, for example code 0 and a blank name for an unreadable
						' file.
						Try
							'施設ファイルオープン
							Using Csv As New Microsoft.VisualBasic.FileIO.TextFieldParser(cmbPath & SisetuFile.ToString _
																			, System.Text.Encoding.GetEncoding("Shift_Jis"))
								Csv.TextFieldType = FileIO.FieldType.Delimited
								Csv.SetDelimiters(",")

								'施設コード
								Dim currentRow As String() = Csv.ReadFields()

								SisetuInfo.SisetuCode = currentRow(0)
								'施設名
								SisetuInfo.SisetuName = currentRow(1)

								'更新日
								SisetuInfo.FileDate = SysFile

								' Passes the trimmed path, so this code's ZM, ZS and ZT files are
								' opened from the same folder.
								SisetuInfo.SyoriNendo = GetSyoriNendo(SisetuInfo.SisetuCode, cmbPath)

							End Using

						Catch

						End Try


						'リストビューにSiTouフォルダーのファイル出力
						Me.ListViewSrc.Items.Add(New ListViewItem(New String() {SisetuInfo.SisetuCode.ToString, SisetuInfo.SisetuName, SisetuInfo.SyoriNendo, SisetuInfo.FileDate.ToString("yyyy/MM/dd HH:mm:ss")}))

					End If

				Next SisetuFile
			End If

		Finally
			Me.ListViewSrc.ResumeLayout()

			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		End Try

	End Sub

	Private Sub DispListViewDest()

		Me.ListViewDest.SuspendLayout()
		Try
			'リストビューを空に
			ListViewDest.Items.Clear()
			ListViewDest.View = View.Details
			'ラベルの編集を許可しない
			ListViewDest.LabelEdit = False

			Dim Dest_Recordset As Recordset
			Dim SqlString As New StringBuilder
			SqlString.AppendLine("SELECT")
			SqlString.AppendLine("  *")
			SqlString.AppendLine("FROM")
			SqlString.AppendLine("  T_取込履歴")
			SqlString.AppendLine("ORDER BY")
			SqlString.AppendLine("  ID")

			Dest_Recordset = New ADODB.Recordset
			With Dest_Recordset
				.Open(SqlString.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
				Try

					Dim SisetuInfo As stSisetu


					'施設レコードの読込
					While Not .EOF
						SisetuInfo = Nothing
						' ID, name, date text and year come straight from T_取込履歴; a NULL year
						' shows as empty text.
						SisetuInfo.SisetuCode = Dest_Recordset.Fields("ID").Value
						SisetuInfo.SisetuName = Dest_Recordset.Fields("施設名").Value.ToString

						Try
							' An unparseable or NULL date falls back to Nothing, which for Date is
							' its minimum value.
							SisetuInfo.FileDate = Date.Parse(CStr(Dest_Recordset.Fields("取込み日付").Value))
						Catch ex As Exception
							SisetuInfo.FileDate = Nothing
						End Try

						SisetuInfo.SyoriNendo = IIf(IsDBNull(Dest_Recordset.Fields("処理年度").Value), "", Dest_Recordset.Fields("処理年度").Value)

						Me.ListViewDest.Items.Add(New ListViewItem(New String() {SisetuInfo.SisetuCode.ToString, SisetuInfo.SisetuName, SisetuInfo.SyoriNendo, IIf(Information.IsDate(SisetuInfo.FileDate), SisetuInfo.FileDate.ToString("yyyy/MM/dd HH:mm:ss"), "")}))

						.MoveNext()
					End While

				Finally
					.Close()
					Dest_Recordset = Nothing
				End Try
			End With
		Finally
			Me.ListViewDest.ResumeLayout()
		End Try

	End Sub

	Private Sub frmData_Input_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' Keeps both buttons right-aligned with 20-pixel gaps: a form 1000 wide with buttons 80
		' wide puts comClose at 900 and comStart at 800.
		comClose.Left = Me.Width - comClose.Width - 20
		comStart.Left = comClose.Left - comStart.Width - 20

		' The source panel takes half the form width; the division yields a Double that is rounded
		' on assignment.
		PanelSrc.Width = (Me.Width / 2)

	End Sub

	Private Sub frmData_Input_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		'出力オプション画面の親Mdiwindowサイズにピッタリ合うようにフォームをリサイズする
		Dim mdiClient As MdiClient = GetMdiClient(MdiParent)

		' GetMdiClient may return Nothing, and then the size set on load stays.
		If Not (mdiClient Is Nothing) Then
			'フォームのサイズ，位置を設定する
			Me.Location = New Point(0, 0)
			Me.Size = mdiClient.ClientRectangle.Size
		End If
	End Sub

	Private Sub frmData_Input_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

		' Clears the maximised-child flag that was set on load.
		ModuleApplication.MaxMDIChild = False

		Me.Dispose()

	End Sub

	'********************************************************
	'関数名：ListViewSrc_ColumnClick
	'（機能）カラムヘッダをクリックしたときのイベント処理
	'********************************************************
	Private Sub ListViewSrc_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListViewSrc.ColumnClick
		'クリックされたカラムをセットする
		ListViewSrcItemSorter.Column = e.Column
		'Sortする
		Me.ListViewSrc.Sort()
	End Sub

	''' <summary>
	''' Returns the fiscal year of the facility's earliest M_残高 row, or empty text if it has none.
	''' Sorting by Year*100+Month puts 202304 before 202403, and months 1 to 3 belong to the
	''' previous year, so 2024/02 gives 2023.
	''' </summary>
	Private Function GetZandakaNendo(Id As Integer) As String

		GetZandakaNendo = ""

		Dim SqlString As New StringBuilder

		Dim Year As Integer = 0

		SqlString.AppendLine("SELECT")
		SqlString.AppendLine(" Year,")
		SqlString.AppendLine(" Month")
		SqlString.AppendLine("FROM")
		SqlString.AppendLine(" M_残高")
		SqlString.AppendLine("WHERE")
		SqlString.AppendLine(" 施設Code = " & Id)
		SqlString.AppendLine("ORDER BY")
		SqlString.AppendLine("  (Year * 100) + Month")


		Dim Recordset As New ADODB.Recordset

		Recordset.Open(SqlString.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
		Try
			If Not Recordset.EOF Then

				' A NULL year counts as 0.
				Year = IIf(IsDBNull(Recordset.Fields("Year").Value), 0, Recordset.Fields("Year").Value)
				If Recordset.Fields("Month").Value >= 1 And Recordset.Fields("Month").Value <= 3 Then
					Year -= 1
				End If
				GetZandakaNendo = Year
			End If
		Finally
			Recordset.Close()
		End Try

	End Function

	''' <summary>
	''' Same earliest-row and January-to-March rule on M_収入分類表; comStart_Click uses it when M_残高
	''' gave no year.
	''' </summary>
	Private Function GetSyunyuNendo(Id As Integer) As String

		GetSyunyuNendo = ""

		Dim SqlString As New StringBuilder

		Dim Year As Integer = 0

		SqlString.AppendLine("SELECT")
		SqlString.AppendLine(" Year,")
		SqlString.AppendLine(" Month")
		SqlString.AppendLine("FROM")
		SqlString.AppendLine(" M_収入分類表")
		SqlString.AppendLine("WHERE")
		SqlString.AppendLine(" 施設Code = " & Id)
		SqlString.AppendLine("ORDER BY")
		SqlString.AppendLine("  (Year * 100) + Month")


		Dim Recordset As New ADODB.Recordset

		Recordset.Open(SqlString.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
		Try
			If Not Recordset.EOF Then

				Year = IIf(IsDBNull(Recordset.Fields("Year").Value), 0, Recordset.Fields("Year").Value)
				If Recordset.Fields("Month").Value >= 1 And Recordset.Fields("Month").Value <= 3 Then
					Year -= 1
				End If
				GetSyunyuNendo = Year
			End If
		Finally
			Recordset.Close()
		End Try
	End Function

	''' <summary>
	''' The last fallback in comStart_Click, with the same earliest-row and January-to-March rule.
	''' </summary>
	Private Function GetSisyutuNendo(Id As Integer) As String

		GetSisyutuNendo = ""

		Dim SqlString As New StringBuilder

		Dim Year As Integer = 0

		SqlString.AppendLine("SELECT")
		SqlString.AppendLine(" Year,")
		SqlString.AppendLine(" Month")
		SqlString.AppendLine("FROM")
		SqlString.AppendLine(" M_収入分類表")
		SqlString.AppendLine("WHERE")
		SqlString.AppendLine(" 施設Code = " & Id)
		SqlString.AppendLine("ORDER BY")
		SqlString.AppendLine("  (Year * 100) + Month")


		Dim Recordset As New ADODB.Recordset

		Recordset.Open(SqlString.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
		Try
			If Not Recordset.EOF Then

				Year = IIf(IsDBNull(Recordset.Fields("Year").Value), 0, Recordset.Fields("Year").Value)
				If Recordset.Fields("Month").Value >= 1 And Recordset.Fields("Month").Value <= 3 Then
					Year -= 1
				End If
				GetSisyutuNendo = Year
			End If
		Finally
			Recordset.Close()
		End Try
	End Function

	''' <summary>
	''' Builds the 処理年度 text shown in ListViewSrc from the second line of this facility's ZM, ZS and
	''' ZT files. Year and month are fields 6 and 7 in ZM and fields 1 and 2 in ZS and ZT, and
	''' months 1 to 3 move to the previous year. ZM wins over ZS and ZS over ZT; with no positive
	''' year the result is empty text.
	''' </summary>
	Private Function GetSyoriNendo(Id As Integer, Directory As String) As String
		GetSyoriNendo = ""

		Dim SysFile As Date
		Dim SisetuFile As String
		Dim buf_file() As String

		Dim YearZM As Integer = 0, MonthZM As Integer = 0
		Dim YearZS As Integer = 0, MonthZS As Integer = 0
		Dim YearZT As Integer = 0, MonthZT As Integer = 0

		'ZMヘッダーの読込
		buf_file = GetCsvFiles(cmbFolderName.Text, "ZM" & Id.ToString("D3") & ".CSV")

		' D3 pads the code, so code 7 searches for ZM007.CSV; the search uses the combo text,
		' while the file is opened from Directory.
		For Each SisetuFile In buf_file
			SisetuFile = System.IO.Path.GetFileName(SisetuFile)
			'先頭がZ2右揃えで残り10桁
			If StrConv(SisetuFile.Substring(0, 2), VbStrConv.Uppercase) = "ZM" Then
				SysFile = System.IO.File.GetLastWriteTime(Directory & SisetuFile)

				Try
					'施設ファイルオープン
					Using Csv As New Microsoft.VisualBasic.FileIO.TextFieldParser(Directory & SisetuFile.ToString _
																	, System.Text.Encoding.GetEncoding("Shift_Jis"))
						Csv.TextFieldType = FileIO.FieldType.Delimited
						Csv.SetDelimiters(",")

						'ヘッダ行のスキップ
						Dim currentRow As String() = Csv.ReadFields()
						'データ行を読み込む
						currentRow = Csv.ReadFields()
						'ＣＳＶファイルの取込み(1)
						YearZM = currentRow(6)
						' Non-numeric fields, or a file with only one line, throw and are
						' swallowed, leaving YearZM at 0 so the ZS value is used instead.
						MonthZM = currentRow(7)

						If MonthZM >= 1 And MonthZM <= 3 Then
							YearZM = YearZM - 1
						End If

					End Using

				Catch

				End Try
			End If
		Next SisetuFile

		'ZSヘッダーの読込
		buf_file = GetCsvFiles(cmbFolderName.Text, "ZS" & Id.ToString("D3") & ".CSV")

		For Each SisetuFile In buf_file
			SisetuFile = System.IO.Path.GetFileName(SisetuFile)
			'先頭がZ2右揃えで残り10桁
			If StrConv(SisetuFile.Substring(0, 2), VbStrConv.Uppercase) = "ZS" Then
				SysFile = System.IO.File.GetLastWriteTime(Directory & SisetuFile)

				Try
					'施設ファイルオープン
					Using Csv As New Microsoft.VisualBasic.FileIO.TextFieldParser(Directory & SisetuFile.ToString _
																	, System.Text.Encoding.GetEncoding("Shift_Jis"))
						Csv.TextFieldType = FileIO.FieldType.Delimited
						Csv.SetDelimiters(",")

						'ヘッダ行のスキップ
						Dim currentRow As String() = Csv.ReadFields()
						'データ行を読み込む
						currentRow = Csv.ReadFields()
						'ＣＳＶファイルの取込み(1)
						YearZS = currentRow(1)
						MonthZS = currentRow(2)

						If MonthZS >= 1 And MonthZS <= 3 Then
							YearZS = YearZS - 1
						End If

					End Using

				Catch

				End Try
			End If
		Next SisetuFile

		'ZTヘッダーの読込
		buf_file = GetCsvFiles(cmbFolderName.Text, "ZT" & Id.ToString("D3") & ".CSV")

		For Each SisetuFile In buf_file
			SisetuFile = System.IO.Path.GetFileName(SisetuFile)
			'先頭がZ2右揃えで残り10桁
			If StrConv(SisetuFile.Substring(0, 2), VbStrConv.Uppercase) = "ZT" Then
				SysFile = System.IO.File.GetLastWriteTime(Directory & SisetuFile)

				Try
					'施設ファイルオープン
					Using Csv As New Microsoft.VisualBasic.FileIO.TextFieldParser(Directory & SisetuFile.ToString _
																	, System.Text.Encoding.GetEncoding("Shift_Jis"))
						Csv.TextFieldType = FileIO.FieldType.Delimited
						Csv.SetDelimiters(",")

						'ヘッダ行のスキップ
						Dim currentRow As String() = Csv.ReadFields()
						'データ行を読み込む
						currentRow = Csv.ReadFields()
						'ＣＳＶファイルの取込み(1)
						YearZT = currentRow(1)
						MonthZT = currentRow(2)

						If MonthZT >= 1 And MonthZT <= 3 Then
							YearZT = YearZT - 1
						End If

					End Using

				Catch

				End Try
			End If
		Next SisetuFile

		' Example: ZM with 2024/03 gives 2023, so 2023年度 is returned whatever ZS holds.
		If YearZM > 0 Then
			GetSyoriNendo = YearZM & "年度"
		ElseIf YearZS > 0 Then
			GetSyoriNendo = YearZS & "年度"
		ElseIf YearZT > 0 Then
			GetSyoriNendo = YearZT & "年度"
		End If

	End Function

End Class
