' Exports the accounting database into a set of CSV files in a folder the user picks, one file per
' data kind, for another program to import. comBuild_Click runs a fixed series of steps, and each
' one starts with BuildStep, which moves a marker image beside that step's label, pumps pending UI
' events and returns the shared CancelHandle flag that comCancel_Click sets. A cancel therefore
' stops the build only at the next step boundary, never in the middle of a query or a file write.
' Most files are written by BuildFile from a SQL query, while the budget and tax files use their
' own writers. The chosen folder is kept in the user's registry settings between runs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmMon_BuildData
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Reads one account (fixed code plus business type) from H_残高, newest Year/Month first,
	''' skipping rows whose amounts are all zero or null. The first row's twelve columns are copied
	''' in order into Zandaka(0)..Zandaka(11), so Zandaka needs at least twelve slots. Returns True
	''' when a row was found; otherwise Zandaka is left untouched.
	''' </summary>
	Private Function GetLastMonth_Zenki(ByVal BusinessType As Integer, ByVal KoteiCode As Integer, ByRef Zandaka As System.Array) As Boolean
		GetLastMonth_Zenki = False
		
		Dim MyR As ADODB.Recordset
		Dim strSQL As New System.Text.StringBuilder
		strSQL.AppendLine("SELECT")
		strSQL.AppendLine("  IIf(IsNull([残高]), 0, [残高]) AS 式残高,")
		strSQL.AppendLine("  IIf(IsNull([月借方合計]), 0, [月借方合計]) AS 式借方計,")
		strSQL.AppendLine("  IIf(IsNull([月貸方合計]), 0, [月貸方合計]) AS 式貸方計,")
		' Reuses the aliases computed above. For example, with 残高 100, 借方 30, 貸方 10 and 処理区分 1 the
		' month-end balance is 120; with 処理区分 -1 it is 80.
		strSQL.AppendLine("  [式残高] + [式借方計] * [処理区分] - [式貸方計] * [処理区分] AS 式当月残,")
		strSQL.AppendLine("  IIf(IsNull(H_残高.内部取引_91), 0, H_残高.内部取引_91) AS 式内部取引_91集計,")
		strSQL.AppendLine("  IIf(IsNull(H_残高.内部取引_97), 0, H_残高.内部取引_97) AS 式内部取引_97集計,")
		strSQL.AppendLine("  IIf(IsNull(H_残高.内部取引_98), 0, H_残高.内部取引_98) AS 式内部取引_98集計,")
		strSQL.AppendLine("  IIf(IsNull(H_残高.内部取引_99), 0, H_残高.内部取引_99) AS 式内部取引_99集計,")
		strSQL.AppendLine("  [式当月残] - ([式内部取引_91集計]) AS 式内部取引_91差額,")
		' The 97 difference subtracts 99, 98 and 97 together, while 91 stands alone. With a
		' balance of 1000 and 99=100, 98=50, 97=20, this gives 97差額 830, 98差額 850 and 99差額 900.
		strSQL.AppendLine("  [式当月残] - ([式内部取引_99集計] + [式内部取引_98集計] + [式内部取引_97集計]) AS 式内部取引_97差額,")
		strSQL.AppendLine("  [式当月残] - ([式内部取引_99集計] + [式内部取引_98集計]) AS 式内部取引_98差額,")
		strSQL.AppendLine("  [式当月残] - ([式内部取引_99集計]) AS 式内部取引_99差額")
		strSQL.AppendLine("FROM")
		strSQL.AppendLine("  M_科目")
		strSQL.AppendLine("  INNER JOIN H_残高 ON (M_科目.固定コード = H_残高.固定コード) AND (M_科目.事業区分 = H_残高.事業区分)")
		strSQL.AppendLine("WHERE")
		strSQL.AppendLine("  (M_科目.固定コード = " & KoteiCode.ToString & " AND M_科目.事業区分 = " & BusinessType.ToString & ")")
		' Because all-zero rows are dropped here, the first row after the DESC ordering is the
		' latest month that has any amount.
		strSQL.AppendLine("  AND (IIf(IsNull([残高]), 0, [残高]) <> 0")
		strSQL.AppendLine("  OR IIf(IsNull([月借方合計]), 0, [月借方合計]) <> 0")
		strSQL.AppendLine("  OR IIf(IsNull([月貸方合計]), 0, [月貸方合計]) <> 0")
		strSQL.AppendLine("  OR IIf(IsNull(H_残高.内部取引_91), 0, H_残高.内部取引_91) <> 0")
		strSQL.AppendLine("  OR IIf(IsNull(H_残高.内部取引_97), 0, H_残高.内部取引_97)<> 0")
		strSQL.AppendLine("  OR IIf(IsNull(H_残高.内部取引_98), 0, H_残高.内部取引_98) <> 0")
		strSQL.AppendLine("  OR IIf(IsNull(H_残高.内部取引_99), 0, H_残高.内部取引_99) <> 0)")
		strSQL.AppendLine("ORDER BY")
		strSQL.AppendLine("  H_残高.Year DESC,")
		strSQL.AppendLine("  H_残高.Month DESC")
		
		MyR = New ADODB.Recordset
		MyR.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
		' When no row qualifies, the function result stays False as set at the top.
		If MyR.EOF = False Then
			Zandaka(0) = IIf(IsDBNull(MyR.Fields(0).Value), 0, MyR.Fields(0).Value)
			Zandaka(1) = IIf(IsDBNull(MyR.Fields(1).Value), 0, MyR.Fields(1).Value)
			Zandaka(2) = IIf(IsDBNull(MyR.Fields(2).Value), 0, MyR.Fields(2).Value)
			Zandaka(3) = IIf(IsDBNull(MyR.Fields(3).Value), 0, MyR.Fields(3).Value)
			Zandaka(4) = IIf(IsDBNull(MyR.Fields(4).Value), 0, MyR.Fields(4).Value)
			Zandaka(5) = IIf(IsDBNull(MyR.Fields(5).Value), 0, MyR.Fields(5).Value)
			Zandaka(6) = IIf(IsDBNull(MyR.Fields(6).Value), 0, MyR.Fields(6).Value)
			Zandaka(7) = IIf(IsDBNull(MyR.Fields(7).Value), 0, MyR.Fields(7).Value)
			Zandaka(8) = IIf(IsDBNull(MyR.Fields(8).Value), 0, MyR.Fields(8).Value)
			Zandaka(9) = IIf(IsDBNull(MyR.Fields(9).Value), 0, MyR.Fields(9).Value)
			Zandaka(10) = IIf(IsDBNull(MyR.Fields(10).Value), 0, MyR.Fields(10).Value)
			Zandaka(11) = IIf(IsDBNull(MyR.Fields(11).Value), 0, MyR.Fields(11).Value)
			
			GetLastMonth_Zenki = True
		End If
	End Function
	
	Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click
		''25.11.19  DoEvents文を発行して、イベントに処理を開放する      START
		CancelHandle = True
		System.Windows.Forms.Application.DoEvents()
		''25.11.19  DoEvents文を発行して、イベントに処理を開放する      END
	End Sub
	
	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		Me.Close()
	End Sub


    Private Sub frmMon_BuildData_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Cancel stays disabled and the step marker stays hidden until comBuild_Click starts a
        ' build. The folder box is restored from the setting that comBuild_Click saves, and falls
        ' back to C:\ the first time.
        Me.Text = Me.Text & " - 全区分"

        comCancel.Enabled = False
        Image1.Visible = False
        ProgressBar1.Value = ProgressBar1.Minimum

        txtCsvName.Text = VB.GetSetting(ExeName, "FILE", "CSV_NAME", "C:\")
    End Sub

	''' <summary>
	''' Finds the unclosed (処理フラグ = False) month row with the highest ID for the business type and
	''' copies its Year and Month into MyOperateYear and MyOperateMonth. If there is no such row,
	''' both keep their previous values.
	''' </summary>
	Private Sub SetOperateDay(ByRef MyBusinessType As Short)
		Dim MyR As ADODB.Recordset
		Dim strSQL As New System.Text.StringBuilder
		strSQL.AppendLine("SELECT")
		strSQL.AppendLine("  M_月次締.ID,")
		strSQL.AppendLine("  M_月次締.Year,")
		strSQL.AppendLine("  M_月次締.Month")
		strSQL.AppendLine("FROM")
		strSQL.AppendLine("  M_月次締")
		strSQL.AppendLine("WHERE")
		strSQL.AppendLine("  M_月次締.事業区分 = " & MyBusinessType)
		strSQL.AppendLine("  AND M_月次締.処理フラグ = False")
		strSQL.AppendLine("ORDER BY")
		strSQL.AppendLine("  M_月次締.ID DESC")
		
		MyR = New ADODB.Recordset
		MyR.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
		Try 
			If MyR.EOF = False Then
				MyOperateYear = MyR.Fields("Year").Value
				MyOperateMonth = MyR.Fields("Month").Value
			End If
		Finally
			MyR.Close()
		End Try
	End Sub
	
	Private Sub frmMon_BuildData_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		
	End Sub
	
	Private Sub comReference_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comReference.Click
		Dim strCsvName1 As String
		
		' The dialog opens at the folder currently typed. Cancelling the dialog leaves the text
		' unchanged.
		FolderBrowserDialog1.SelectedPath = txtCsvName.Text
		If (FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
			strCsvName1 = FolderBrowserDialog1.SelectedPath
			txtCsvName.Text = strCsvName1
		End If
	End Sub

	''' <summary>
	''' 作成: writes the Z*.CSV files of every 経理区分 into the chosen folder, each named by its
	''' CsvFileName type and the facility's ShisetuID (Zi001.csv, Zm001.csv ...), for 006's データ取込.
	''' </summary>
	Private Sub comBuild_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comBuild.Click
		Dim Folder As String = txtCsvName.Text.Trim
		' The folder is checked first, so a bad path aborts before any setting is saved or any
		' button is disabled.
		If Not System.IO.Directory.Exists(Folder) Then
			MsgBox("指定されたフォルダはみつかりませんでした。", MsgBoxStyle.Critical, Me.Text)
			Exit Sub
		End If
		' A trailing backslash is added so the file names can be appended to the folder directly.
		If Not Folder.EndsWith("\") Then Folder &= "\"
		VB.SaveSetting(ExeName, "FILE", "CSV_NAME", txtCsvName.Text)

		Dim ShisetuID As String = "", ShisetuName As String = "", TansyukuName As String = ""
		GetiniFile("CoData", "ShisetuID", Data_Folder & "\Zaimu.INI", ShisetuID)
		GetiniFile("CoData", "ShisetuName", Data_Folder & "\Zaimu.INI", ShisetuName)
		GetiniFile("CoData", "TansyukuName", Data_Folder & "\Zaimu.INI", TansyukuName)
		' Name has one entry per CsvFileName element and is indexed by the enumCsvFile values. Val
		' turns ShisetuID "7" into 007, and a non-numeric ID into 000.
		Dim Name(CsvFileName.Length - 1) As String
		For i As Integer = 0 To CsvFileName.Length - 1
			Name(i) = CsvFileName(i).FileType & CInt(Val(ShisetuID)).ToString("000") & ".csv"
		Next

		' The flag is reset before the first step, so a cancel from an earlier run doesn't stop
		' this one.
		CancelHandle = False
		comBuild.Enabled = False
		comClose.Enabled = False
		comCancel.Enabled = True
		Cursor.Current = Cursors.WaitCursor
		' Every Exit Sub below, whether from a cancel or a failure, still passes through Finally,
		' which restores the cursor and the buttons.
		Try
			'施設情報
			If BuildStep(_lblDisp_0) Then Exit Sub
			' The 経理区分 codes gathered here are reused later by the tax step.
			Dim Keiri As New List(Of Integer)
			Dim Lines As New List(Of String)
			Dim RS As New ADODB.Recordset
			RS.Open("SELECT * FROM M_施設経理区分 ORDER BY Code", DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
			Do Until RS.EOF
				Keiri.Add(RS.Fields("Code").Value)
				' Each line holds the facility ID, facility name, the code, 区分名, the short name,
				' 印刷タイトル, the code again, and SelesTax as 1 or 0.
				Lines.Add(String.Join(",", CInt(Val(ShisetuID)), ShisetuName, RS.Fields("Code").Value, RS.Fields("区分名").Value, TansyukuName, RS.Fields("印刷タイトル").Value, RS.Fields("Code").Value, If(SelesTax, 1, 0)))
				RS.MoveNext()
			Loop
			RS.Close()
			System.IO.File.WriteAllLines(Folder & Name(enumCsvFile.SISETU), Lines, System.Text.Encoding.GetEncoding("Shift_Jis"))

			'残高データ１ (締めた月の残高)
			If BuildStep(_lblDisp_1) Then Exit Sub
			' Unlike GetLastMonth_Zenki, the net movement is multiplied by 処理区分 here. For example,
			' 残高 500, 借方 80, 貸方 30 and 処理区分 -1 gives 500 + (50 × -1) = 450.
			Dim Zan As String = "(IIf(IsNull(H_残高.残高), 0, H_残高.残高) + (IIf(IsNull(H_残高.月借方合計), 0, H_残高.月借方合計) - IIf(IsNull(H_残高.月貸方合計), 0, H_残高.月貸方合計)) * M_科目.処理区分)"
			Dim T99 As String = "IIf(IsNull(H_残高.内部取引_99), 0, H_残高.内部取引_99)", T98 As String = "IIf(IsNull(H_残高.内部取引_98), 0, H_残高.内部取引_98)"
			Dim T97 As String = "IIf(IsNull(H_残高.内部取引_97), 0, H_残高.内部取引_97)", T91 As String = "IIf(IsNull(H_残高.内部取引_91), 0, H_残高.内部取引_91)"
			Dim SQL As New System.Text.StringBuilder
			SQL.AppendLine("SELECT H_残高.固定コード, H_残高.事業区分, IIf(IsNull(H_残高.残高), 0, H_残高.残高) AS 前月残,")
			SQL.AppendLine("  IIf(IsNull(H_残高.月借方合計), 0, H_残高.月借方合計) AS 借方計, IIf(IsNull(H_残高.月貸方合計), 0, H_残高.月貸方合計) AS 貸方計,")
			SQL.AppendLine("  " & Zan & " AS 残高, H_残高.Year, H_残高.Month,")
			SQL.AppendLine("  " & T99 & " AS 内部取引_99, " & T98 & " AS 内部取引_98, " & T97 & " AS 内部取引_97, " & T91 & " AS 内部取引_91,")
			SQL.AppendLine("  " & Zan & " - " & T99 & " AS 式内部取引_99差額, " & Zan & " - (" & T99 & " + " & T98 & ") AS 式内部取引_98差額,")
			SQL.AppendLine("  " & Zan & " - (" & T99 & " + " & T98 & " + " & T97 & ") AS 式内部取引_97差額, " & Zan & " - " & T91 & " AS 式内部取引_91差額")
			SQL.AppendLine("FROM M_科目 INNER JOIN H_残高 ON (M_科目.固定コード = H_残高.固定コード) AND (M_科目.事業区分 = H_残高.事業区分)")
			' Unlike GetLastMonth_Zenki, this query keeps every month and every account, including
			' rows that are all zero.
			SQL.AppendLine("ORDER BY H_残高.事業区分, H_残高.Year, H_残高.Month, H_残高.固定コード")
			If BuildFile(SQL, Folder & Name(enumCsvFile.GETUJI)) Then Exit Sub

			'残高データ２ (前年度残高)
			If BuildStep(_lblDisp_2) Then Exit Sub
			' The same variable names now hold prior-year expressions read from M_科目金額, so the
			' four difference columns follow the same cumulative 99/98/97 pattern.
			Zan = "IIf(IsNull(前年度残高), 0, 前年度残高)"
			T99 = "IIf(IsNull(前年度内部取引_99), 0, 前年度内部取引_99)" : T98 = "IIf(IsNull(前年度内部取引_98), 0, 前年度内部取引_98)"
			T97 = "IIf(IsNull(前年度内部取引_97), 0, 前年度内部取引_97)" : T91 = "IIf(IsNull(前年度内部取引_91), 0, 前年度内部取引_91)"
			SQL = New System.Text.StringBuilder
			SQL.AppendLine("SELECT 固定コード, 事業区分, " & Zan & " AS 前年度残高, " & T91 & " AS 前年度内部取引_91集計, " & T99 & " AS 前年度内部取引_99集計,")
			SQL.AppendLine("  " & T98 & " AS 前年度内部取引_98集計, " & T97 & " AS 前年度内部取引_97集計, " & Zan & " - " & T91 & " AS 前年度内部取引_91差額残高,")
			SQL.AppendLine("  " & Zan & " - " & T99 & " AS 前年度内部取引_99差額残高, " & Zan & " - (" & T99 & " + " & T98 & ") AS 前年度内部取引_98差額残高,")
			SQL.AppendLine("  " & Zan & " - (" & T99 & " + " & T98 & " + " & T97 & ") AS 前年度内部取引_97差額残高")
			SQL.AppendLine("FROM M_科目金額 ORDER BY 事業区分, 固定コード")
			If BuildFile(SQL, Folder & Name(enumCsvFile.ZENNENDO)) Then Exit Sub

			'予算データ (各区分の最新の予算)
			If BuildStep(_lblDisp_3) Then Exit Sub
			SQL = New System.Text.StringBuilder
			SQL.AppendLine("SELECT 固定コード, 事業区分, 摘要, IIf(IsNull(内部取引_91), 0, 内部取引_91) AS 内部取引_91, IIf(IsNull(内部取引_99), 0, 内部取引_99) AS 内部取引_99,")
			SQL.AppendLine("  IIf(IsNull(内部取引_98), 0, 内部取引_98) AS 内部取引_98, IIf(IsNull(内部取引_97), 0, 内部取引_97) AS 内部取引_97, IIf(IsNull(予算額), 0, 予算額) AS 予算額")
			' The correlated subquery keeps only the highest 設定回数 for each 事業区分. For example, if
			' type 1 has 設定回数 1, 2 and 3, only its rows with 3 are written.
			SQL.AppendLine("FROM M_予算 WHERE 設定回数 = (SELECT MAX(Y.設定回数) FROM M_予算 AS Y WHERE Y.事業区分 = M_予算.事業区分)")
			SQL.AppendLine("ORDER BY 事業区分, 固定コード")
			RS = New ADODB.Recordset
			RS.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
			' The file is opened before EOF is checked, so an empty budget table still leaves an
			' empty file behind.
			Dim FNo As Short = FreeFile()
			FileOpen(FNo, Folder & Name(enumCsvFile.YOSAN), OpenMode.Output)
			Try
				If Not RS.EOF Then BuildCSV_Yosan(RS, Folder & Name(enumCsvFile.YOSAN), FNo)
			Finally
				FileClose(FNo)
				RS.Close()
			End Try

			'科目データ
			If BuildStep(_lblDisp_4) Then Exit Sub
			SQL = New System.Text.StringBuilder
			SQL.AppendLine("SELECT ID, 固定コード, 科目コード, 表示コード, 科目名, 印刷科目名, 種別, 経理区分, 事業区分, 印刷科目, 処理区分, 集計先コード, 収支集計先コード, 事業集計先コード, 分類コード,")
			SQL.AppendLine("  使用, 改ページ, 税率, レベル, 月次貸借対照_集計先, 月次収支_集計先, 月次事業_集計先, 基準科目, 消費税区分, 本則消費税区分, 簡易消費税区分, 就労フラグ1, 就労フラグ2")
			SQL.AppendLine("FROM M_科目 ORDER BY 事業区分, 固定コード")
			If BuildFile(SQL, Folder & Name(enumCsvFile.KAMOKU)) Then Exit Sub

			'消費税データ
			If BuildStep(_lblDisp_6) Then Exit Sub
			Dim KeiriCodes() As Integer = Keiri.ToArray
			' OrElse skips the simplified-tax file when the first writer returns non-zero. Either
			' failure shows one message and ends the build.
			If BuildCSV_Tax(KeiriCodes, Name(enumCsvFile.ZEI_IN), Name(enumCsvFile.ZEI_OUT), Folder, SelectedTaxCode, If(KazeiKubunUser, 1, 0), ProgressBar1) <> 0 _
			  OrElse BuildCSV_Kani_TaxIN(KeiriCodes, Folder, Name(enumCsvFile.KANI_ZEI_IN)) <> 0 Then
				MsgBox("消費税データの作成に失敗しました。", MsgBoxStyle.Critical, Me.Text)
				Exit Sub
			End If

			' The files BuildCSV writes through FileOpen come out in the runtime's encoding (UTF-8 under Mono);
			' 006's データ取込 reads them as Shift_JIS, as Zi above.
			For i As Integer = enumCsvFile.SISETU + 1 To Name.Length - 1
				If System.IO.File.Exists(Folder & Name(i)) Then System.IO.File.WriteAllText(Folder & Name(i), System.IO.File.ReadAllText(Folder & Name(i), System.Text.Encoding.UTF8), System.Text.Encoding.GetEncoding("Shift_Jis"))
			Next
			' This is the final step, so its cancel result is ignored and the build still
			' completes.
			BuildStep(_lblDisp_5)
			ProgressBar1.Value = ProgressBar1.Maximum
			MsgBox("法人集計データを作成しました。", MsgBoxStyle.Information, Me.Text)
		Finally
			Cursor.Current = Cursors.Default
			comBuild.Enabled = True
			comClose.Enabled = True
			comCancel.Enabled = False
		End Try
	End Sub

	''' <summary>Marks the step being made beside its label; True when キャンセル was pressed.</summary>
	Private Function BuildStep(ByVal Label As System.Windows.Forms.Label) As Boolean
		' The marker is aligned vertically with the given label, so the label's Top decides where
		' it appears.
		Image1.Top = Label.Top
		Image1.Visible = True
		' Letting pending clicks run before the flag is read is what allows a Cancel press made
		' during the previous step to be seen here.
		System.Windows.Forms.Application.DoEvents()
		Return CancelHandle
	End Function

	''' <summary>Writes the rows of SQL with their field names through BuildCSV; True when it failed.</summary>
	Private Function BuildFile(ByVal SQL As System.Text.StringBuilder, ByVal CsvName As String) As Boolean
		Dim RS As New ADODB.Recordset
		' This is the only query here opened with a keyset cursor; every other recordset in this
		' form is forward-only.
		RS.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
		Try
			' BuildCSV returning zero means success. Finally closes the recordset on either path
			' before the failure message is shown.
			If BuildCSV(RS, SQL, CsvName, Nothing, 1, ProgressBar1) = 0 Then Return False
		Finally
			RS.Close()
		End Try
		' On failure the file name alone is shown, and returning True makes comBuild_Click stop
		' the build.
		MsgBox(System.IO.Path.GetFileName(CsvName) & " の作成に失敗しました。", MsgBoxStyle.Critical, Me.Text)
		Return True
	End Function
End Class
