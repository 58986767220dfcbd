' Maintains the summary-name masters and lists them in one grid, in one of two modes that
' SetFormMode sets before the form loads. Mode 0 lists M_グループ with its paper size and the names of
' its accounting divisions. Mode 1 lists M_グループ摘要 with one row per group and that group's
' descriptions spread across the columns. Each action button reads the Code in column 0 of the
' current row, turns the bottom buttons off, runs a modal dialog or a DELETE, redraws the grid
' with DispGrid_0 or DispGrid_1 for the mode, and turns the buttons back on. SetArrTitle fills the
' shared arrays A_DataStr and A_BusinessName, which DispGrid_0 copies into each row.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Friend Class frmEnt_GroupName
    Inherits System.Windows.Forms.Form

	'================================================================================
	' 機能：集計名登録フォームのクラス
    '================================================================================

    Const _Kaikeisiwake_ID = 1

    '================================================================================
    'フォーム変数定義
    '================================================================================
    Private AddA_DataStr As String
	Private AddOfficeName As String
	Private AddBusinessName As String
	Private A4Color As Integer
	Private A3Color As Integer
	Private ND As System.Windows.Forms.TreeNode

    ''' <summary>
    ''' Holds 0 or 1, set only through SetFormMode. Every handler branches on it, so with any other
    ''' value Load, the refreshes and the dialogs do nothing.
    ''' </summary>
    Private FormMode As Short


    '************************************************************************
    '機能：集計名の新規登録ボタンをクリックされた時の処理
    '
    '引数：ByVal eventSender As System.Object
    '      ByVal eventArgs As System.EventArgs
    '
    '戻値：なし
    '
    '備考：グループ（集計名）マスタへの新規追加画面を表示
    '************************************************************************
    Private Sub comAddGroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comAddGroup.Click

        ' Buttons stay off while the dialog is open. frmEnt_GroupName1 gets the mode, 0 as its
        ' second argument (comEditGroup_Click passes 1) and code 0, because no row is involved.
        Call BottunSwitch(False)

        Call frmEnt_GroupName1.SetFormMode(FormMode, 0, 0)
        frmEnt_GroupName1.ShowDialog()

        ' The grid is rebuilt from the database after the dialog closes, so whatever the dialog
        ' saved appears.
        If FormMode = 0 Then
            Call DispGrid_0()
        ElseIf FormMode = 1 Then
            Call DispGrid_1()
        End If

        Call BottunSwitch(True)

    End Sub

	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click

        Me.Close()

	End Sub

    '************************************************************************
    '機能：集計名の削除ボタンをクリックされた時の処理
    '      グループ（集計名）マスタ及びグループ摘要マスタからレコードを削除する
    '
    '引数：ByVal eventSender As System.Object
    '      ByVal eventArgs As System.EventArgs
    '
    '戻値：なし
    '
    '備考：
    '************************************************************************
    Private Sub comDelGroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comDelGroup.Click

        Dim Index As Short
        Dim IntCode As Integer
        Dim SQL As System.Text.StringBuilder
        Dim Answer As Object

        Index = 0

        ' The row's Code must be numeric before anything happens. This makes the blank spare row
        ' that the grid builders add at the end inert.
        Index = grdCount.CurrentRow.Index

        With grdCount
            If IsNumeric(Trim(.Item(0, Index).Value)) = True Then

                Call BottunSwitch(False)

                IntCode = CInt(Trim(.Item(0, Index).Value))

                ' In mode 0 the row with Code 1 is protected. The buttons are re-enabled before
                ' Exit Sub, otherwise they would stay disabled.
                If IntCode = _Kaikeisiwake_ID And FormMode = 0 Then
                    MsgBox("「" & Trim(.Item(1, Index).Value) & "」は決算用の集計名です。削除することはできません。", _
                                MsgBoxStyle.Critical, Me.Text)
                    Call BottunSwitch(True)

                    Exit Sub
                End If

                Answer = MsgBox("「" & Trim(.Item(1, Index).Value) & "」 を削除します。よろしいですか？", _
                                MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text)
                ' Only Yes deletes. Any other answer falls through to re-enabling the buttons with
                ' the data untouched.
                Select Case Answer

                    Case MsgBoxResult.Yes

                        If FormMode = 0 Then
                            '集計名マスタの削除
                            SQL = New System.Text.StringBuilder
                            SQL.AppendLine("DELETE FROM M_グループ")
                            SQL.AppendLine("WHERE")
                            ' Mode 0 removes the single M_グループ row with this Code.
                            SQL.AppendLine("  Code = " & IntCode)
                            DB.Execute(SQL.ToString())

                            Call DispGrid_0()
                        ElseIf FormMode = 1 Then
                            '集計摘要マスタの削除
                            SQL = New System.Text.StringBuilder
                            SQL.AppendLine("DELETE FROM M_グループ摘要")
                            SQL.AppendLine("WHERE")
                            ' Mode 1 removes every M_グループ摘要 row of the group. A mode-1 grid row
                            ' stands for all of them.
                            SQL.AppendLine("  グループID = " & IntCode)
                            DB.Execute(SQL.ToString())

                            Call DispGrid_1()

                        End If

                End Select

                Call BottunSwitch(True)
            End If
        End With

    End Sub

    '************************************************************************
    '機能：集計名編集ボタンがクリックされた時の処理
    '      グループ編集画面を表示する
    '
    '引数：ByVal eventSender As System.Object
    '      ByVal eventArgs As System.EventArgs
    '
    '戻値：なし
    '
    '備考：
    '************************************************************************
    Private Sub comEditGroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comEditGroup.Click

        Dim Index As Short
        Dim Code As Integer

        Index = 0

        Index = grdCount.CurrentRow.Index

        With grdCount
            If IsNumeric(Trim(.Item(0, Index).Value)) = True Then

                Call BottunSwitch(False)

                Code = CInt(Trim(.Item(0, Index).Value))

                ' Same protection of Code 1 in mode 0 as in comDelGroup_Click, with the buttons
                ' restored before leaving.
                If Code = _Kaikeisiwake_ID And FormMode = 0 Then
                    MsgBox("「" & Trim(.Item(1, Index).Value) & "」は決算用の集計名です。編集することはできません。" _
                            , MsgBoxStyle.Critical, Me.Text)
                    Call BottunSwitch(True)

                    Exit Sub
                End If

                ' Unlike the add button, this passes 1 and the selected Code, so the dialog gets
                ' the existing record to work on.
                Call frmEnt_GroupName1.SetFormMode(FormMode, 1, Code)

                frmEnt_GroupName1.ShowDialog()

                If FormMode = 0 Then
                    Call DispGrid_0()
                ElseIf FormMode = 1 Then
                    Call DispGrid_1()
                End If

                Call BottunSwitch(True)

            End If
        End With
    End Sub

    '******************************************************
    'メインフォームから呼ばれたときの処理区分
    '
    '   0:勘定科目別のとき
    '   1:摘要詳細のとき
    '
    '******************************************************
    Public Sub SetFormMode(ByRef Com_Mode As Short)

        ' Must be called before the form is shown, because Load chooses the title and the grid
        ' builder from this value.
        FormMode = Com_Mode

    End Sub

    '************************************************************************
    '機能：設定ボタンがクリックされた時の処理
    '      集計名別の行名・列名を設定する画面を起動（Modal)
    '
    '引数：ByVal eventSender As System.Object
    '      ByVal eventArgs As System.EventArgs
    '
    '戻値：なし
    '
    '備考：
    '************************************************************************
    Private Sub comSetItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comSetItem.Click

        Dim Index As Short
        Dim Code As Integer

        Index = grdCount.CurrentRow.Index

        With grdCount
            If IsNumeric(Trim(.Item(0, Index).Value)) = True Then

                Call BottunSwitch(False)

                Code = CInt(Trim(.Item(0, Index).Value))

                ' Mode 0 hands the mode and the selected Code to frmEnt_GroupName2 before showing
                ' it. Mode 1 shows it without setting either property.
                If FormMode = 0 Then
                    frmEnt_GroupName2.FormMode = 0
                    frmEnt_GroupName2.TargetCode = Code
                    frmEnt_GroupName2.ShowDialog()
                    Call DispGrid_0()
                ElseIf FormMode = 1 Then
                    frmEnt_GroupName2.ShowDialog()
                    Call DispGrid_1()

                End If

                Call BottunSwitch(True)

            End If
        End With
    End Sub

    '************************************************************************
    '機能：フォームロード時の処理
    '
    '引数：ByVal eventSender As System.Object
    '      ByVal eventArgs As System.EventArgs
    '
    '戻値：なし
    '
    '備考：
    '************************************************************************
    Private Sub frmEnt_GroupName_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Load sets the title from the mode and fills the grid once. Later refreshes come only
        ' from the button handlers.
        Call EnableDoubleBuffering(grdCount)

        If FormMode = 0 Then
            Me.Text = "集計名登録"
            Call DispGrid_0()

        ElseIf FormMode = 1 Then
            ' Mode 1 hides the print button. DispGrid_1 still enables and disables it like the
            ' other buttons.
            comPrint.Visible = False

            Me.Text = "摘要集計名登録"
            Call DispGrid_1()
        End If

        ' Adds the result of GetKeiriName to the mode-specific title.
        Me.Text = Me.Text & " - " & GetKeiriName()

        TargetForm = Me

        TargetForm = Nothing

    End Sub

    '************************************************************************
    '機能：グループマスタのレコードをグリッドに表示する
    '
    '引数：なし
    '
    '戻値：なし
    '
    '備考：
    '************************************************************************
    Private Sub DispGrid_0()

        Dim Adition As Short
        Dim ItemCount As Short

        Dim SQL As System.Text.StringBuilder
        Dim RS As Recordset

        Dim IntCode As Short
        Dim FipParity As Short

        '削除・設定ボタンの使用可否切り替え
        comDelGroup.Enabled = True
        comEditGroup.Enabled = True
        comPrint.Enabled = True

        'ADD START 20180223-------------------------------------------------------
        grdCount.Visible = False             'ビジュアル的な改善のためグリッドを一旦空にしておく
        ' Columns are dropped and recreated on every refresh. SetGridCaption rebuilds all 88
        ' columns with the headers for the current mode.
        grdCount.Columns.Clear()             '更新する前にグリッドをクリア
        Call SetGridCaption()                '摘要ID無し用のタイトルを描画する
        '-------------------------------------------------------------------------

        '最大レコード数を取得する（行数がわからないと描画には時間がかかる）
        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine(" COUNT(*) AS RecodeCount")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_グループ")

        RS = New Recordset
        RS.Open(SQL.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            If RS.EOF = False Then
                ' The grid gets one row more than the table has records. For example, 4 groups
                ' give 5 rows, and the last row keeps a blank Code that the buttons ignore. An
                ' empty table gives a single blank row.
                grdCount.RowCount = CInt(RS.Fields("RecodeCount").Value + 1)
            Else
                grdCount.RowCount = 1
            End If

        Finally
            RS.Close()
        End Try

        'SQL文の作成（最大レコード数が既知になればレコードセットの格納もてはやくなる）
        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_グループ")
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine("  Code")

        'SQLの実行
        RS = New Recordset
        RS.Open(SQL.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        grdCount.SuspendLayout() 'グリッドの描画を一時停止（ADD START 20180321 ）

        Try
            If RS.EOF = False Then
                FipParity = 0
                With grdCount
                    Do Until RS.EOF
                        '数値データの格納
                        ItemCount = 3
                        IntCode = 0
                        ' SetArrTitle parses this row's comma-separated 経理区分 codes into A_DataStr
                        ' and A_BusinessName and returns how many codes it found. A null field is
                        ' passed as an empty string and yields 0.
                        Adition = SetArrTitle(IIf(IsDBNull(RS.Fields("経理区分").Value) = True, "", RS.Fields("経理区分").Value))

                        .Rows(FipParity).Cells(0).Value = RS.Fields("Code").Value
                        .Rows(FipParity).Cells(1).Value = IIf(IsDBNull(RS.Fields("グループ名").Value) = True, "", RS.Fields("グループ名").Value)
                        ' The If operator evaluates only the branch it picks, so ArrPaperSize is
                        ' never indexed with a DBNull. IIf would evaluate both branches.
                        .Rows(FipParity).Cells(2).Value = If(IsDBNull(RS.Fields("用紙サイズ").Value) = True, "", ArrPaperSize(RS.Fields("用紙サイズ").Value))

                        ' Copies the found names into column 3 onward, in list order. It stops at
                        ' the last column, so at most 85 names show.
                        Do While IntCode < Adition
                            .Rows(FipParity).Cells(ItemCount).Value = A_BusinessName(IntCode)

                            ItemCount = ItemCount + 1
                            IntCode = IntCode + 1

                            If ItemCount >= .ColumnCount Then
                                Exit Do
                            End If
                        Loop

                        RS.MoveNext()
                        ' Rows are filled in Code order, one record per grid row.
                        FipParity = FipParity + 1
                    Loop
                End With
                'ADD START 20180223----------------------------
            Else
                ' With no records, the buttons that need a selected row are turned off.
                comDelGroup.Enabled = False
                comEditGroup.Enabled = False
                comSetItem.Enabled = False
                comPrint.Enabled = False
                'ADD E N D   20180223----------------------------

            End If
        Finally
            RS.Close()
            ' Runs in Finally so the grid resumes layout and the recordset closes even if filling
            ' a row throws.
            grdCount.ResumeLayout()     'グリッドの描画を再開（ADD START 20180321 ）
        End Try


        grdCount.DefaultCellStyle.Font = New System.Drawing.Font(grdCount.DefaultCellStyle.Font.FontFamily, 9)
        grdCount.AllowUserToResizeColumns = False
        grdCount.AllowUserToResizeRows = False
        'グリッドの色設定（概観向上につき着色削除）
        Call ColorGrid(grdCount, &HFFECEC)              '最後の6桁が色の16進数！
        '再び表示
        grdCount.Visible = True

    End Sub
    '************************************************************************
    '機能：摘要詳細の場合に集計を作成する
    '
    '引数：　frmEnt_GroupNameが呼び出された際のModeが１の時（摘要詳細の時）に呼ばれる
    '　　　　摘要ID無しの場合のタイトルバーも作成する
    '
    '戻値：なし
    '
    '備考：
    '************************************************************************
    Private Sub DispGrid_1()
        Dim ItemCount As Short
        Dim SQL As System.Text.StringBuilder
        Dim RS As Recordset
        Dim FipParity As Short
        Dim IntCode As Short


        '削除・設定ボタンの使用可否切り替え
        comDelGroup.Enabled = True
        comEditGroup.Enabled = True
        comPrint.Enabled = True


        'ADD START 20180223-------------------------------------------------------
        grdCount.Visible = False             'ビジュアル的な改善のためグリッドを一旦空にしておく
        grdCount.Columns.Clear()             '更新する前にグリッドをクリア
        Call SetGridCaption()                '摘要ID無し用のタイトルを描画する
        '-------------------------------------------------------------------------

        '最大レコード数を取得する（行数がわからないと描画には時間がかかる）
        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine(" COUNT(*) AS RecodeCount")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_グループ摘要")

        RS = New Recordset
        RS.Open(SQL.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            If RS.EOF = False Then
                ' The row count comes from the number of description records. That number is never
                ' below the number of distinct groups, so the one-row-per-group layout always fits
                ' and the extra rows stay blank.
                grdCount.RowCount = CInt(RS.Fields("RecodeCount").Value + 1)
            Else
                grdCount.RowCount = 1
            End If

        Finally
            RS.Close()
        End Try

        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_グループ摘要")
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine("  グループID,")
        SQL.AppendLine("  摘要ID")

        RS = New Recordset
        RS.Open(SQL.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        grdCount.SuspendLayout() 'グリッドの描画を一時停止（ADD START 20180321 ）
        Try
            If RS.EOF = False Then
                With grdCount
                    ' FipParity starts at -1 so the first group lands in row 0. IntCode remembers
                    ' the previous group ID. For example, records (5,A), (5,B), (7,C) fill row 0
                    ' with 5, A in column 3 and B in column 4, and row 1 with 7 and C in column 3.
                    FipParity = -1
                    IntCode = 0
                    Do Until RS.EOF

                        ' The ORDER BY on グループID keeps each group's records together. Without it,
                        ' one group would be spread over several rows.
                        If Not IntCode = RS.Fields("グループID").Value Then
                            FipParity = FipParity + 1
                            ItemCount = 3
                            .Rows(FipParity).Cells(0).Value = RS.Fields("グループID").Value
                            .Rows(FipParity).Cells(1).Value = _
                                IIf(IsDBNull(RS.Fields("グループ名").Value) = True, "", RS.Fields("グループ名").Value)
                            .Rows(FipParity).Cells(ItemCount).Value = _
                                IIf(IsDBNull(RS.Fields("摘要").Value) = True, "", RS.Fields("摘要").Value)
                            IntCode = RS.Fields("グループID").Value
                        Else
                            ItemCount = ItemCount + 1
                            .Rows(FipParity).Cells(ItemCount).Value = _
                                IIf(IsDBNull(RS.Fields("摘要").Value) = True, "", RS.Fields("摘要").Value)
                        End If

                        RS.MoveNext()
                    Loop
                End With
                'ADD START 20180223----------------------------
            Else
                comDelGroup.Enabled = False
                comEditGroup.Enabled = False
                comSetItem.Enabled = False
                comPrint.Enabled = False
                'ADD E N D   20180223----------------------------
            End If
        Finally
            RS.Close()
            grdCount.ResumeLayout() 'グリッドの描画を再開（ADD START 20180321 ）
        End Try

        grdCount.DefaultCellStyle.Font = New System.Drawing.Font(grdCount.DefaultCellStyle.Font.FontFamily, 9)
        grdCount.AllowUserToResizeColumns = False
        grdCount.AllowUserToResizeRows = False
        'グリッドの色設定（概観向上につき着色削除）
        Call ColorGrid(grdCount, &HFEE6FF)
        grdCount.Visible = True

    End Sub
    Private Sub SetGridCaption()
        Dim i As Short
        Dim offset As Short
        Dim TargetString As String
        ' Mode 0 headers read 行タイトル1, 2 and so on. Mode 1 headers read 集計摘要名1, 2 and so on.
        If FormMode = 0 Then
            offset = 1000
            TargetString = "行タイトル"
        Else
            offset = 0
            TargetString = "集計摘要名"
        End If
        With grdCount
            'ADD START 20180223----------------------------
            .ColumnCount = 88
            .Columns(0).Name = "CODE"
            .Columns(0).HeaderText = "Code"
            .Columns(0).Visible = False                           'グリッド上にCodeは不要のため隠蔽
            .Columns(1).Name = "COUNT_NAME"
            .Columns(1).HeaderText = "集計名"
            .Columns(1).Width = 190                               '1.9行幅
            .Columns(2).Name = "SIZE"
            .Columns(2).HeaderText = "用紙サイズ"
            If FormMode = 0 Then                                  '摘要ID無しのタイトルは1行あたりの幅を拡げたいため比率をずらしたい
                .Columns(2).Width = 80
            Else
                .Columns(2).Visible = False                       '摘要ID有りのタイトルは紙面のサイズ情報は不要（必ずＡ4で印刷するため）
            End If
            'ADD E N D   20180223----------------------------

            For i = 3 To .ColumnCount - 1
                ' In VB, subtraction binds tighter than &. So for i = 3 the name is "COUNT1", and
                ' for i = 87 it is "COUNT85".
                .Columns(i).Name = "COUNT" & i - 2
                .Columns(i).HeaderText = TargetString & i - 2
                .Columns(i).Width = 140 '(ADD 20180223  1.4行幅)
            Next

        End With
    End Sub

	'================================================================================
	'機能：ダブルクリック時の処理
	'引数：eventSender  [I/ ] イベントを引き起こしたオブジェクトを返します。
	'      eventArgs    [I/ ] イベントデータを返します。
	'戻値：なし
	'解説：セルのデータを参照し、詳細情報のフォームを表示する
	'================================================================================
	Private Sub MSFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		' A double click is handled exactly as a click on the setting button.
		Call comSetItem_Click(comSetItem, New System.EventArgs())
	End Sub


	'================================================================================
	'機能：FIPRWK533にDataDtrを再設定する
	'引数：TargetData [ /I/ ] 経理区分（コード）のカンマ区切りのデータ（いちおうFIPにエラーコード-4が怖い）
	'戻値：Count[ /I/ ] データの数
	'解説：なし
	'================================================================================
	Public Function SetArrTitle(ByRef TargetData As String) As Short

		Dim Count As Short
		Dim FipCount1 As Short
		Dim FipCount2 As Short

        Dim SqlBiz As System.Text.StringBuilder
        Dim RS As Recordset

		Dim FipData As String
		Dim FipDataStr As String
		Dim WorkCode As Short

		Count = 0

        '渡されたデータ形式が間違っていることもある
        FipData = TargetData

		'初期化
        For FipCount1 = 0 To 10
            ' Slots 0 to 10 are cleared first, so a list with fewer codes leaves no names from the
            ' previous row behind.
            A_DataStr(FipCount1) = 0
            A_BusinessName(FipCount1) = ""
        Next

        '施設経理区分mの抜き取り
        SqlBiz = New System.Text.StringBuilder
        SqlBiz.AppendLine("SELECT")
        SqlBiz.AppendLine("  *")
        SqlBiz.AppendLine("FROM")
        SqlBiz.AppendLine("  M_施設経理区分")
        SqlBiz.AppendLine("ORDER BY")
        SqlBiz.AppendLine("  Code,")
        SqlBiz.AppendLine("  区分名")

        RS = New Recordset
        RS.Open(SqlBiz.ToString(), DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        Try
            If RS.EOF = False Then
                ' An empty code list or an empty M_施設経理区分 table leaves the arrays cleared and
                ' returns 0.
                If FipData <> "" Then
                    FipCount2 = 1
                    ' Reads the list one character at a time until a comma closes a token, then
                    ' drops the comma. For example, "3,12" gives the tokens "3" and then "12". The
                    ' last token ends at the end of the string.
                    Do Until FipCount2 > VB.Len(FipData)
                        FipDataStr = ""

                        'データ部切り出し処理
                        Do Until FipCount2 > VB.Len(FipData)
                            '数値データの格納（１文字ずつ格納）
                            FipDataStr = FipDataStr & VB.Mid(FipData, FipCount2, 1)
                            FipCount2 = FipCount2 + 1

                            If InStr(FipDataStr, ",") <> 0 Then
                                '末尾の区切り文字はカットする
                                FipDataStr = VB.Left(FipDataStr, VB.Len(FipDataStr) - 1)
                                Exit Do
                            End If
                        Loop

                        ' Each token is converted to a Short before the lookup. Only codes found
                        ' in M_施設経理区分 are stored.
                        WorkCode = CShort(FipDataStr)
                        ' ADOFindFirst leaves the recordset at EOF when nothing matches. The rows
                        ' are ordered by Code, so it finds the first row of the code wherever the
                        ' previous search left the cursor. The keyset cursor opened above allows
                        ' Find to be used.
                        RS = ADOFindFirst(RS, "Code = " & WorkCode)
                        If RS.EOF = False Then
                            ' Count, the number of names stored so far, is the next free slot,
                            ' so a code that is not found leaves no gap.
                            A_DataStr(Count) = CShort(FipDataStr)
                            A_BusinessName(Count) = IIf(IsDBNull(RS.Fields("区分名").Value) = True, "", RS.Fields("区分名").Value)
                            Count = Count + 1

                        End If
                    Loop
                End If
            End If
        Finally
            RS.Close()
        End Try

		' Returns the number of filled slots, which DispGrid_0 uses as the number of name columns
		' to copy.
		SetArrTitle = Count

    End Function

    '************************************************************************
    '機能：処理終了時に下部ボタンを押せなくする
    '
    '引数：ByRef Switch As Boolean
    '
    '戻値：なし
    '
    '備考：
    '************************************************************************
    Private Sub BottunSwitch(ByRef Switch_Renamed As Boolean)
        ' Turns all five bottom buttons on or off together. The handlers call it around each
        ' dialog or delete.
        comAddGroup.Enabled = Switch_Renamed
        comDelGroup.Enabled = Switch_Renamed
        comEditGroup.Enabled = Switch_Renamed
        comSetItem.Enabled = Switch_Renamed
        comPrint.Enabled = Switch_Renamed
    End Sub

    Private Sub grdCount_DoubleClick(sender As Object, e As EventArgs) '(ADD 20180403)
        ' Routes a grid double click to the setting button's handler, so the same row checks
        ' apply.
        Call comSetItem_Click(comSetItem, New System.EventArgs()) ' 設定ボタンをクリックしたときの処理として扱う(ADD 20180403)
    End Sub


    '************************************************************************
    '機能：フォーム閉じるときの処理
    '
    '引数：ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs
    '
    '戻値：なし
    '
    '備考：
    '************************************************************************
    Private Sub frmEnt_GroupName_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Disposes the form once it is closed. A disposed form cannot be shown again, so reopening
        ' it needs a new instance.
        Me.Dispose()

    End Sub
End Class
