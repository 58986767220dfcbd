' Searches and fills the balance grid gridZandaka, and prepares lookup data when the form loads.
' The Load handler opens two client-side recordsets, one of summary codes and one of account
' amounts, for the current ModuleZaimu.BusinessType, and sets IsInitialize only after both are
' open. DispType_0 fills the grid from a join of the account master and its amounts, and
' DispType_1 fills it from a ClassKamokuCF list with a filtered amount recordset; both use one
' column layout: 0 code, 1 indented print name, 2 to 5 amounts, 6 fixed code, 7 parent record, 8
' plain name, 9 to 11 internal amounts, 12 tax class, 13 manual internal amount. comSearch_Click
' looks for text in column 1 below the current row, and the form-level LookUpFlag carries "a match
' was found" between clicks so the search can wrap. KeyDown maps F3 and the arrow keys onto the
' same handlers as the button and double-click.
Option Strict Off
Option Explicit On

Imports System.Text
Imports ADODB

Partial Friend Class frmEnt_Zandaka
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
#End Region

	'呼 出 元: メニュー画面
	
	
	'==================================================================================
	'機能 : 項目を検索を行う
	'
	'返り : なし
	'
	'機能説明 : 項目を検索を行う
	'
	'備考 :
	'==================================================================================
	
	Private Sub comSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comSearch.Click
		
		Dim SearchString As String
		Dim i As Integer
		
		'検索文字列入力チェック
		SearchString = Trim(txtSearch.Text)
		' Trim runs first, so input made only of spaces counts as empty and the handler returns
		' without moving the grid or touching LookUpFlag.
		If SearchString = "" Then
			Call MessageBox.Show(Me, "検索文字列を入力してください。", Me.Text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
			txtSearch.Focus()
			Exit Sub
		End If
		
		'検索
		For i = gridZandaka.CurrentCell.RowIndex + 1 To gridZandaka.RowCount - 1
			' The loop starts at the row after the current cell and checks only column 1, the
			' indented print name. InStr returns the match position, so any nonzero value counts
			' as True. If the current row is already the last row, the loop range is empty and the
			' click does nothing.
			If InStr(gridZandaka.Item(1, i).Value, SearchString) Then
				' LookUpFlag is a form-level field, so it is still True on the next click. A later
				' pass that reaches the bottom uses it to tell "wrap around" from "nothing found".
				LookUpFlag = True
				' Scrolling the match to the top and then making it the current cell means the
				' next click searches from the row just below it.
				gridZandaka.FirstDisplayedScrollingRowIndex = i
				gridZandaka.CurrentCell = gridZandaka.Item(1, i)
				gridZandaka.Focus()
				Exit For
			End If
			' This test runs only after the last row has failed the match, since a hit leaves the
			' loop with Exit For.
			If i >= gridZandaka.RowCount - 1 Then
				' With the flag False, no match has been seen since it was last cleared, so the
				' search stops here with a message.
				If LookUpFlag = False Then
					Call MessageBox.Show(Me, "指定された文字列は見つかりませんでした。", Me.Text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
					txtSearch.Focus()
					'UPGRADE_WARNING: TextBox プロパティ txtSearch.SelectionStart には新しい既定値があります。 という詳細をクリックしてください。
					txtSearch.SelectionStart = 0
					' Selecting the whole search text lets the user type a new term straight over
					' it.
					txtSearch.SelectionLength = Len(txtSearch.Text)
					Exit Sub
				Else
					LookUpFlag = False
					' Reached only when an earlier click found a match. Clearing the flag and
					' setting i to -1 lets Next carry on from row 0 at the top of the grid, so repeated
					' searches cycle through the matches. If the wrapped pass finds nothing, the
					' not-found message follows.
					i = -1
				End If
			End If
		Next 
		
	End Sub
	
	Private Sub frmEnt_Zandaka_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' KeyData keeps the modifier keys above bit 16, so integer division by &H10000 moves them
		' down. For example, Shift (&H10000) gives 1, Control gives 2 and Alt gives 4.
		Dim shift As Short = eventArgs.KeyData \ &H10000
		
		Select Case KeyCode
			Case System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.Up
				' Up and Down call the grid's double-click handler with a new EventArgs, so each
				' arrow press runs the same action as a double-click. F3 repeats the search with
				' the text already in txtSearch.
				gridZandaka_DoubleClick(gridZandaka, New System.EventArgs())
			Case System.Windows.Forms.Keys.F3
				comSearch_Click(comSearch, New System.EventArgs())
		End Select
	End Sub
	
	Private Sub frmEnt_Zandaka_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' IsInitialize stays False until both recordsets below have opened. If either Open throws,
		' it is never set to True.
		IsInitialize = False
		
		' The size the form opens with becomes its minimum size, so the user cannot shrink it
		' below its designed layout.
		MinimumSize = Size
		
		'タイトルにサービス区分を入れる
		Text = Text & " -" & GetKeiriName()
		
		Call ClassMenu.MenuDisable(Me, 61536)
		
		EnableDoubleBuffering(gridZandaka)
		
		lblMsg.Visible = False
		ProgressBar1.Visible = False
		
		ReCalcFlag = True
		PrintTitla = ""
		btnAutoSum.Visible = False
		chkZeroPrint.CheckState = System.Windows.Forms.CheckState.Checked
		' Calling the checkbox's handler directly applies its starting state at load, without
		' waiting for a CheckedChanged event.
		CheckBoxNaibu_CheckedChanged(CheckBoxNaibu, New System.EventArgs())
		
		
		'ラベルにサービス区分を入れる
		lblTitle.Text = " ｻｰﾋﾞｽ区分：【 " & GetKeiriName() & " 】"
		
		optKamokuBS.Checked = True
		EditMode(False)
		lblMsg.Text = ""
		Call ClearText()
		
		'UPGRADE_WARNING: オブジェクト TargetForm の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.10.0/commoner/redir/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
		TargetForm = Me
		'UPGRADE_WARNING: オブジェクト TargetForm の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.10.0/commoner/redir/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
		TargetForm = Nothing
		
		'集計科目コードを取得(科目基本マスタを検索)
		Dim Sql As New StringBuilder
		' BusinessType is joined into the SQL text as a number. The result holds the summary-code
		' columns of every account of the current business type, one row per fixed code.
		Sql.AppendLine("SELECT")
		Sql.AppendLine("  固定コード,")
		Sql.AppendLine("  集計先コード,")
		Sql.AppendLine("  収支集計先コード,")
		Sql.AppendLine("  事業集計先コード,")
		Sql.AppendLine("  事業区分,")
		Sql.AppendLine("  分類コード")
		Sql.AppendLine("FROM")
		Sql.AppendLine("  M_科目")
		Sql.AppendLine("WHERE")
		Sql.AppendLine("  事業区分 = " & ModuleZaimu.BusinessType.ToString)
		'UPGRADE_WARNING: オブジェクト RS_PubGetTotalCode の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.10.0/commoner/redir/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
		RS_PubGetTotalCode = New ADODB.Recordset
		'UPGRADE_WARNING: オブジェクト RS_PubGetTotalCode の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.10.0/commoner/redir/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
		RS_PubGetTotalCode.CursorLocation = CursorLocationEnum.adUseClientBatch
		' A client-side cursor loads all rows locally, so the recordset can still be searched
		' after this handler returns.
		RS_PubGetTotalCode.Open(Sql.ToString(), ModuleZaimu.DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
		' ADO's Optimize property builds a client-side index on 固定コード. This speeds up later Find
		' or Filter calls by fixed code on this recordset.
		RS_PubGetTotalCode("固定コード").Properties("Optimize").Value = True
		
		Sql = New StringBuilder
		Sql.AppendLine("SELECT")
		Sql.AppendLine("  *")
		Sql.AppendLine("FROM")
		Sql.AppendLine("  Q_科目金額")
		Sql.AppendLine("WHERE")
		Sql.AppendLine("  事業区分 = " & ModuleZaimu.BusinessType.ToString)
		'UPGRADE_WARNING: オブジェクト RS_PubGetKamokuPrice の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.10.0/commoner/redir/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
		RS_PubGetKamokuPrice = New ADODB.Recordset
		'UPGRADE_WARNING: オブジェクト RS_PubGetKamokuPrice の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.10.0/commoner/redir/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
		RS_PubGetKamokuPrice.CursorLocation = CursorLocationEnum.adUseClientBatch
		' This uses the same client cursor, read-only open and fixed-code index as the
		' summary-code recordset, but for the amount query Q_科目金額.
		RS_PubGetKamokuPrice.Open(Sql.ToString(), ModuleZaimu.DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
		RS_PubGetKamokuPrice("固定コード").Properties("Optimize").Value = True
		
		IsInitialize = True '初期処理完了
		
		' This assumes the grid already has at least one row at load time, because Rows.Item(0)
		' throws on an empty grid.
		gridZandaka.Rows.Item(0).Selected = True
	End Sub
	
	'**************************************************************************
	'* Gridの表示形式　残高一覧表
	'**************************************************************************
    Private Sub DispType_0()
        Dim i As Integer
        Dim Str As String
		Dim Colum As System.Windows.Forms.DataGridViewColumn
		
		' The cursor is set to MousePoint_1 and painting is switched off while rows are added. The
		' outer Finally restores both, even if the query fails.
		System.Windows.Forms.Cursor.Current = MousePoint_1
		SetRedraw(gridZandaka.Handle, 0)
		
		Try 
			
			'データGridを初期化
			gridZandaka.Rows.Clear()
			
			'SQL文より収入Grid用データを生成
			Dim Sql As New StringBuilder
			Sql.AppendLine("SELECT")
			Sql.AppendLine("  M_科目.使用,")
			Sql.AppendLine("  M_科目.集計先コード,")
			Sql.AppendLine("  M_科目.固定コード,")
			Sql.AppendLine("  M_科目.科目コード,")
			Sql.AppendLine("  M_科目.表示コード,")
			Sql.AppendLine("  M_科目.種別,")
			Sql.AppendLine("  M_科目.科目名,")
			Sql.AppendLine("  M_科目.印刷科目名,")
			Sql.AppendLine("  M_科目.親レコード,")
			Sql.AppendLine("  M_科目.基準科目,")
			Sql.AppendLine("  M_科目金額.残高 AS 残高金額,")
			Sql.AppendLine("  M_科目金額.期首残高 AS 期首残高金額,")
			Sql.AppendLine("  M_科目金額.借方累計 AS 借方累計金額,")
			Sql.AppendLine("  M_科目金額.貸方累計 AS 貸方累計金額,")
			Sql.AppendLine("  M_科目.事業区分,")
			Sql.AppendLine("  M_科目.消費税区分,")
			Sql.AppendLine("  M_科目.本則消費税区分,")
			Sql.AppendLine("  M_科目.簡易消費税区分,")
			Sql.AppendLine("  M_科目金額.前年度予算額,")
			Sql.AppendLine("  M_科目金額.手動内部取引,")
			Sql.AppendLine("  M_科目金額.前年度内部取引_99 AS 前年度内部取引_99残高,")
			Sql.AppendLine("  M_科目金額.前年度内部取引_98 AS 前年度内部取引_98残高,")
			Sql.AppendLine("  M_科目金額.前年度内部取引_97 AS 前年度内部取引_97残高,")
			Sql.AppendLine("  M_科目金額.前年度内部取引_91 AS 前年度内部取引_91残高")
			Sql.AppendLine("FROM")
			Sql.AppendLine("  M_科目")
			Sql.AppendLine("  INNER JOIN M_科目金額 ON (M_科目.事業区分 = M_科目金額.事業区分) AND (M_科目.固定コード = M_科目金額.固定コード)")
			Sql.AppendLine("WHERE")
            Sql.AppendLine("  M_科目.使用 = True")
			Sql.AppendLine("  AND M_科目.事業区分 = " & ModuleZaimu.BusinessType.ToString)
			Sql.AppendLine("  AND (")
			' Only accounts in use for the current business type are kept: fixed codes below
			' 300000, the three listed codes, and any account whose summary code is 990200.
			' Ordering by 表示コード sets the row order in the grid.
			Sql.AppendLine("  M_科目.固定コード < " & 300000)
			Sql.AppendLine("  OR M_科目.固定コード = " & 990100)
			Sql.AppendLine("  OR M_科目.固定コード = " & 990000)
            Sql.AppendLine("  OR M_科目.固定コード = " & 990200)
            Sql.AppendLine("  OR M_科目.集計先コード = " & 990200 & ")")
            Sql.AppendLine("ORDER BY")
            Sql.AppendLine("  M_科目.表示コード")
            Dim RecordSet As New ADODB.Recordset
            ' The records are read once, from top to bottom, so a forward-only cursor is enough.
            RecordSet.Open(Sql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockPessimistic)
            Try
                ' An empty result leaves the grid cleared and with no rows.
                If Not RecordSet.EOF Then
                    While Not RecordSet.EOF
                        ' Each record has its own Try. A failing record writes its message to the
                        ' console and leaves a partly filled row, and the loop still moves to the
                        ' next record.
                        Try
                            '行追加
                            i = gridZandaka.Rows.Add

                            '科目コード
                            gridZandaka.Item(0, i).Value = If(IsDBNull(RecordSet("科目コード").Value), "", RecordSet("科目コード").Value)
                            '科目名を種別に応じてスペースで詰める
                            Str = RecordSet("印刷科目名").Value.ToString
                            ' 種別 1, 2 and 3 add 2, 4 and 6 leading spaces, and any other value
                            ' adds none. For example, 種別 2 with print name "現金" gives "    現金".
                            ' The search Trims its own text, so these spaces do not stop a
                            ' substring match.
                            If RecordSet("種別").Value = 1 Then
                                gridZandaka.Item(1, i).Value = "  " & Str
                            ElseIf RecordSet("種別").Value = 2 Then
                                gridZandaka.Item(1, i).Value = "    " & Str
                            ElseIf RecordSet("種別").Value = 3 Then
                                gridZandaka.Item(1, i).Value = "      " & Str
                            Else
                                gridZandaka.Item(1, i).Value = Str
                            End If

                            '前年度残高
                            gridZandaka.Item(2, i).Value = If(IsNumeric(RecordSet("期首残高金額").Value), RecordSet("期首残高金額").Value, 0)
                            '今年度残高
                            gridZandaka.Item(3, i).Value = If(IsNumeric(RecordSet("残高金額").Value), RecordSet("残高金額").Value, 0)
                            '借方累計
                            gridZandaka.Item(4, i).Value = If(IsNumeric(RecordSet("借方累計金額").Value), RecordSet("借方累計金額").Value, 0)
                            '貸方累計
                            gridZandaka.Item(5, i).Value = If(IsNumeric(RecordSet("貸方累計金額").Value), RecordSet("貸方累計金額").Value, 0)
                            '固定コード
                            gridZandaka.Item(6, i).Value = RecordSet("固定コード").Value
                            '親レコード
                            gridZandaka.Item(7, i).Value = RecordSet("親レコード").Value
                            '科目名
                            Str = RecordSet("科目名").Value.ToString
                            ' Column 8 keeps the plain 科目名 without spaces. Column 1 holds the
                            ' indented print name.
                            gridZandaka.Item(8, i).Value = Str

                            '内部取引99残高
                            gridZandaka.Item(9, i).Value = If(IsNumeric(RecordSet("前年度内部取引_99残高").Value), RecordSet("前年度内部取引_99残高").Value, 0)
                            '内部取引98残高
                            gridZandaka.Item(10, i).Value = If(IsNumeric(RecordSet("前年度内部取引_98残高").Value), RecordSet("前年度内部取引_98残高").Value, 0)
                            '内部取引97残高
                            gridZandaka.Item(11, i).Value = If(IsNumeric(RecordSet("前年度内部取引_97残高").Value), RecordSet("前年度内部取引_97残高").Value, 0)

                            '消費税区分
                            Select Case SelectedTaxCode
                                ' Column 12 takes one of three tax-class fields, chosen by
                                ' SelectedTaxCode. Any other value of SelectedTaxCode leaves
                                ' column 12 empty.
                                Case ETaxType.AllClass
                                    gridZandaka.Item(12, i).Value = RecordSet("消費税区分").Value.ToString
                                Case ETaxType.HonsokuClass
                                    gridZandaka.Item(12, i).Value = RecordSet("本則消費税区分").Value.ToString
                                Case ETaxType.KanitsuClass
                                    gridZandaka.Item(12, i).Value = RecordSet("簡易消費税区分").Value.ToString
                            End Select
                            ' As with the other amount columns, a null or non-numeric value
                            ' becomes 0.
                            gridZandaka.Item(13, i).Value = If(IsNumeric(RecordSet("手動内部取引").Value), RecordSet("手動内部取引").Value, 0)

                            '行の色　交互に
                            Call ColorGridRow(i, gridZandaka.Rows.Item(i), &HFFECEC)

                            '科目の色
                            gridZandaka.Item(8, i).Style.ForeColor = Color.DarkBlue
                        Catch ex As Exception
                            ' Exceptions are only written to the console, so the user sees no
                            ' error for a bad record.
                            Console.Write(ex.Message)
                        End Try

                        '次のレコードへ
                        RecordSet.MoveNext()
                    End While
                End If
            Finally
                ' Closing in Finally releases the recordset even if reading fails partway through.
                RecordSet.Close()
            End Try

		Finally
			System.Windows.Forms.Cursor.Current = MousePoint_0
			' -1 turns painting back on, and Refresh repaints the grid once after the bulk fill.
			SetRedraw(gridZandaka.Handle, -1)
			gridZandaka.Refresh()
		End Try

        ' The font family is kept and the size is set to 9. Turning off column sorting keeps the
        ' rows in display-code order.
        gridZandaka.DefaultCellStyle.Font = New Font(gridZandaka.DefaultCellStyle.Font.FontFamily, 9)
        For Each Colum In gridZandaka.Columns
            Colum.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        gridZandaka.AllowUserToResizeColumns = False
		gridZandaka.AllowUserToResizeRows = False
		gridZandaka.AllowUserToDeleteRows = False
		gridZandaka.Focus()
	End Sub
	
	
	'**************************************************************************
	'* Gridの表示形式　自動金額一覧表
	'**************************************************************************
    Private Sub DispType_1()
        Dim KoteiData As ClassKamokuCF
        Dim RsGyoMu As ADODB.Recordset
        Dim RowIndex As Integer
        Dim Kamoku As ClassKamoku.stKamoku
        Dim Colum As System.Windows.Forms.DataGridViewColumn

        System.Windows.Forms.Cursor.Current = MousePoint_1
        SetRedraw(gridZandaka.Handle, 0)
        gridZandaka.SuspendLayout()
        Try
            ' The account list comes from ClassKamokuCF for the current business type. Each entry
            ' becomes one grid row, in list order.
            KoteiData = New ClassKamokuCF(ModuleZaimu.BusinessType, ClassKamoku.KamokuListMode.None)
            '自動仕訳取得
            ProgressBar1.Visible = True

            '業務元帳レコードセット
            Dim Sql As New StringBuilder
            Sql.AppendLine("SELECT")
            Sql.AppendLine("  *")
            Sql.AppendLine("FROM")
            Sql.AppendLine("  M_科目金額")
            Sql.AppendLine("WHERE")
            Sql.AppendLine("  事業区分 = " & ModuleZaimu.BusinessType.ToString)
            RsGyoMu = New ADODB.Recordset
            RsGyoMu.CursorLocation = CursorLocationEnum.adUseClientBatch
            ' All amount rows for the business type are loaded once. The per-account lookup below
            ' only filters this local set.
            RsGyoMu.Open(Sql.ToString(), DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            ' The index on 固定コード helps the Filter, which runs once for every account in the list.
            RsGyoMu("固定コード").Properties("Optimize").Value = True
            Try
                'データGridにコードシテムから情報を取得する
                For Each Kamoku In KoteiData.List
                    ' Entries whose fixed code is not numeric are skipped, and no row is added for
                    ' them.
                    If Not IsNumeric(Kamoku.KoteiCode) Then Continue For

                    RowIndex = gridZandaka.Rows.Add
                    ' A code of 0 is shown as a blank cell instead of "0".
                    If Kamoku.KamokuCode <> 0 Then
                        gridZandaka.Item(0, RowIndex).Value = Kamoku.KamokuCode
                    Else
                        gridZandaka.Item(0, RowIndex).Value = ""
                    End If
                    ' SpaceKamokuName fills the same role as the manual space padding in
                    ' DispType_0, so column 1 stays the indented column that the search reads.
                    gridZandaka.Item(1, RowIndex).Value = ClassKamoku.SpaceKamokuName(Kamoku.Syubetu, Kamoku.PrintKamokuName)
                    gridZandaka.Item(6, RowIndex).Value = Kamoku.KoteiCode
                    gridZandaka.Item(7, RowIndex).Value = Kamoku.ParentRecord
                    gridZandaka.Item(8, RowIndex).Value = Kamoku.KamokuName
                    gridZandaka.Item(12, RowIndex).Value = Kamoku.ZeiKubun

                    ' A negative fixed code skips the lookup. Its amount cells get empty strings
                    ' instead of 0, so they show blank.
                    If Kamoku.KoteiCode >= 0 Then
                        'レコードを検索錦糸で集る
                        RsGyoMu.Filter = "固定コード = " & Kamoku.KoteiCode.ToString

                        ' If no amount row matches, the Filter leaves the recordset at EOF. The
                        ' amounts are then set to 0, and column 13 is left unset.
                        If RsGyoMu.EOF = False Then
                            '前年度残高
                            gridZandaka.Item(2, RowIndex).Value = If(IsNumeric(RsGyoMu("前年度残高").Value), RsGyoMu("前年度残高").Value, 0)
                            '内部取引99金額
                            gridZandaka.Item(9, RowIndex).Value = If(IsNumeric(RsGyoMu("前年度内部取引_99").Value), RsGyoMu("前年度内部取引_99").Value, 0)
                            '内部取引98金額
                            gridZandaka.Item(10, RowIndex).Value = If(IsNumeric(RsGyoMu("前年度内部取引_98").Value), RsGyoMu("前年度内部取引_98").Value, 0)
                            '内部取引97金額
                            gridZandaka.Item(11, RowIndex).Value = If(IsNumeric(RsGyoMu("前年度内部取引_97").Value), RsGyoMu("前年度内部取引_97").Value, 0)
                            '手動内部取引
                            gridZandaka.Item(13, RowIndex).Value = If(IsNumeric(RsGyoMu("手動内部取引").Value), RsGyoMu("手動内部取引").Value, 0)
                            '色の設定（交互に）
                            If Kamoku.Votes <> 0 Then
                                ' Only accounts with a nonzero Votes get the banded row colour.
                                ' This uses the two-argument ColorGridRow, not the three-argument
                                ' form used in DispType_0.
                                Call ColorGridRow(gridZandaka.Rows.Item(RowIndex), &HFFECEC)
                            End If
                            '科目の色
                            gridZandaka.Item(8, RowIndex).Style.ForeColor = Color.DarkBlue
                        Else
                            '前年度残高
                            gridZandaka.Item(2, RowIndex).Value = 0
                            '内部取引99金額
                            gridZandaka.Item(9, RowIndex).Value = 0
                            '内部取引98金額
                            gridZandaka.Item(10, RowIndex).Value = 0
                            '内部取引97金額
                            gridZandaka.Item(11, RowIndex).Value = 0
                            '科目の色
                            gridZandaka.Item(8, RowIndex).Style.ForeColor = Color.DarkBlue
                        End If
                    Else
                        '前年度残高
                        gridZandaka.Item(2, RowIndex).Value = ""
                        '内部取引99金額
                        gridZandaka.Item(9, RowIndex).Value = ""
                        '内部取引98金額
                        gridZandaka.Item(10, RowIndex).Value = ""
                        '内部取引97金額
                        gridZandaka.Item(11, RowIndex).Value = ""
                        '科目の色
                        gridZandaka.Item(8, RowIndex).Style.ForeColor = Color.DarkBlue
                    End If

                    'デフォルト集計先行を追加することで、予算で出ているラベル行が非表示対象になる
                    'ので表示するものを入力
                    If Kamoku.KoteiCode = 980402 Then
                        ' Putting False in the parent-record column for 980402 keeps that label
                        ' row visible, as the comment above explains.
                        gridZandaka.Item(7, RowIndex).Value = False
                    End If
                    If Kamoku.KoteiCode = 980000 OrElse Kamoku.KoteiCode = 980001 OrElse Kamoku.KoteiCode = 980100 OrElse Kamoku.KoteiCode = 980101 OrElse Kamoku.KoteiCode = 980201 Then
                        ' The blank row is added after the row just filled, because RowIndex was
                        ' already taken. Its cells are all empty, including the fixed code.
                        gridZandaka.Rows.Add() '空行追加
                    End If

                    If Kamoku.KoteiCode = 980001 OrElse Kamoku.KoteiCode = 980002 OrElse Kamoku.KoteiCode = 980101 OrElse Kamoku.KoteiCode = 980102 OrElse Kamoku.KoteiCode = 980201 OrElse Kamoku.KoteiCode = 980202 Then
                        ' These codes get the paler yellow background, and 980000, 980100 and
                        ' 980200 below get the stronger one. 980201 therefore gets both a blank
                        ' row after it and the paler colour.
                        Call BackColorGridRow(gridZandaka.Rows.Item(RowIndex), &HFFFDE6) '黄色
                        '科目の色
                        gridZandaka.Item(8, RowIndex).Style.ForeColor = Color.DarkBlue
                    End If

                    If Kamoku.KoteiCode = 980000 OrElse Kamoku.KoteiCode = 980100 OrElse Kamoku.KoteiCode = 980200 Then
                        Call BackColorGridRow(gridZandaka.Rows.Item(RowIndex), &HFFFFC0) '黄色
                        '科目の色
                        gridZandaka.Item(8, RowIndex).Style.ForeColor = Color.DarkBlue
                    End If
                Next
            Finally
                ' Closing in Finally releases the amount recordset even if the loop throws.
                RsGyoMu.Close()
            End Try

            ' The progress bar is reset only after a run that completes. The outer Finally hides
            ' it either way.
            ProgressBar1.Value = 0 '進捗バー初期化
            lblMsg.Text = ""
        Finally
            ' The grid scrolls back to the top after a refill, whether it succeeded or failed.
            gridZandaka.FirstDisplayedScrollingRowIndex = 0
            System.Windows.Forms.Cursor.Current = MousePoint_0
            ' ResumeLayout matches SuspendLayout from the start of the method. Painting is
            ' restored after it, so the grid is laid out once and then redrawn.
            gridZandaka.ResumeLayout()
            SetRedraw(gridZandaka.Handle, -1)
            gridZandaka.Refresh()
            ProgressBar1.Visible = False
        End Try

        ' Like DispType_0, this sets a 9-point font, turns off column sorting and blocks resizing
        ' and deleting rows, so both views behave the same.
        gridZandaka.DefaultCellStyle.Font = New Font(gridZandaka.DefaultCellStyle.Font.FontFamily, 9)
        For Each Colum In gridZandaka.Columns
            Colum.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        gridZandaka.AllowUserToResizeColumns = False
        gridZandaka.AllowUserToResizeRows = False
        gridZandaka.AllowUserToDeleteRows = False
        gridZandaka.Focus()
    End Sub
End Class
