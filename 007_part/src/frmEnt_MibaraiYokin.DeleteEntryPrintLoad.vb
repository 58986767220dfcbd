' Handles the delete, register, print and load actions of a form with two tabs: tab 0 for unpaid
' (未払) accounts and tab 1 for deposit (預金) accounts. Each account is a row in M_科目, keyed by 固定コード
' and 事業区分. Load reads the closing state and the next fiscal year into KessanFlag, NextFlag and
' NextYear, and comDelete_Click later uses them to word its success message. Delete refuses
' accounts that M_仕訳伝票Sub rows use, asks again when M_科目金額 holds balances, then removes rows from
' three tables in one transaction. Print counts and fetches the unpaid and deposit accounts and
' hands both to XlsPrint, while the selected tab index decides which boxes, labels and reload
' routine each handler uses.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Text
Imports ADODB

Partial Friend Class frmEnt_MibaraiYokin
	Inherits System.Windows.Forms.Form
    '==============================================================================
    '
    '   マスタメンテ      未払金      預金科目変更
    '
    '   Create 1998/10/02      Ver 1.0
    '
    '==============================================================================
    '   1998.12.08        新会計対応
    '==============================================================================

	'control calflag

    Private Sub comDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comDelete.Click
        'マーク用DB
        Dim delMark As Recordset
        Dim buff As String
        Dim pKamoku As Integer
        Dim tmpMsg As String
        ' Tab 0 reads the unpaid boxes and tab 1 the deposit boxes. An empty fixed-code label
        ' means no row is selected, so the handler leaves at once without clearing EditNew.
        If SSTabSel.SelectedIndex = 0 Then
            If _lblKoteiCode_0.Text = "" Then Exit Sub
            buff = txtMibaraiKamoku.Text
            ' CInt throws on non-numeric text, so the label must hold the selected row's fixed
            ' code at this point.
            pKamoku = CInt(_lblKoteiCode_0.Text)
        Else
            If _lblKoteiCode_1.Text = "" Then Exit Sub
            buff = txtYokinKamoku.Text
            pKamoku = CInt(_lblKoteiCode_1.Text)
        End If
        tmpMsg = buff + "を削除します．よろしいですか？"
        '//// ADD STR 11/23
        ' 削除確認
        If MsgBox(tmpMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            '//// ADD E N D

            ' SQL文
            Dim SQL As New System.Text.StringBuilder

            ' Matches journal sub-rows in the current 事業区分 that use the code on either the debit
            ' side or the credit side. Any single match blocks the deletion.
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_仕訳伝票Sub.借方固定コード,")
            SQL.AppendLine("  M_仕訳伝票Sub.貸方固定コード")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_仕訳伝票Sub")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  (")
            SQL.AppendLine("  M_仕訳伝票Sub.借方固定コード = " & CStr(pKamoku))
            SQL.AppendLine("  AND M_仕訳伝票Sub.事業区分 = " & CStr(BusinessType))
            SQL.AppendLine("  ) OR (")
            SQL.AppendLine("  M_仕訳伝票Sub.貸方固定コード = " & CStr(pKamoku))
            SQL.AppendLine("  AND M_仕訳伝票Sub.事業区分 = " & CStr(BusinessType))
            SQL.AppendLine("  )")

            'マーク用DB
            delMark = New ADODB.Recordset
            ' A forward-only, read-only cursor is enough because only EOF is tested.
            delMark.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                ' On a match the tab's inputs are cleared and the form is reset through
                ' comCancel_Click. Exit Sub then leaves before EditNew is cleared, while Finally
                ' still closes the recordset.
                If delMark.EOF = False Then
                    MsgBox("この科目は伝票で使用済みです．削除することはできません．", MsgBoxStyle.Critical)
                    ClearText(SSTabSel.SelectedIndex)
                    comCancel_Click(comCancel, New System.EventArgs())
                    Exit Sub
                End If
            Finally
                delMark.Close()
            End Try

            'SQL定義
            SQL = New System.Text.StringBuilder
            ' This second check looks for M_科目金額 rows of the same code that carry money. Unlike
            ' the usage check, it only asks for confirmation and does not block.
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目金額")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_科目金額.事業区分 = " & CStr(BusinessType))
            SQL.AppendLine("  AND M_科目金額.固定コード = " & CStr(pKamoku))
            SQL.AppendLine("  AND (M_科目金額.残高 <> 0")
            ' Either the balance or the opening balance being nonzero makes the warning appear.
            ' A row with both of them at zero lets the delete go ahead without asking.
            SQL.AppendLine("  OR M_科目金額.期首残高 <> 0)")

            'マーク用DB
            delMark = New ADODB.Recordset
            delMark.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                If delMark.EOF = False Then
                    Dim titleMsg As MsgBoxResult = MsgBox("この科目は残高設定済みです．削除しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical)
                    ' Answering No clears the tab's inputs but, unlike the usage check, does not
                    ' call comCancel_Click and does not clear EditNew.
                    If titleMsg = MsgBoxResult.No Then
                        ClearText(SSTabSel.SelectedIndex)
                        Exit Sub
                    End If
                End If
            Finally
                delMark.Close()
            End Try

            'Delete START
            DB.BeginTrans()

            Try
                'SQL作成
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM M_科目")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  固定コード = " & CStr(pKamoku))
                SQL.AppendLine("  AND 事業区分 = " & CStr(BusinessType))
                DB.Execute(SQL.ToString)

                'SQL作成
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM M_科目金額")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  固定コード = " & CStr(pKamoku))
                SQL.AppendLine("  AND 事業区分 = " & CStr(BusinessType))
                DB.Execute(SQL.ToString)

                'SQL作成
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM M_振込先")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  未払科目コード = " & CStr(pKamoku))
                SQL.AppendLine("  AND 事業区分 = " & CStr(BusinessType))
                DB.Execute(SQL.ToString)

                DB.CommitTrans()

                ' Success is reported only while KessanFlag is set. NextFlag True, meaning a
                ' separate next-year file was found at load, gives the plain message. False, for
                ' example when working in the temp file itself, inserts NextYear into the message.
                If KessanFlag = True Then
                    If SSTabSel.SelectedIndex = 0 Then
                        If NextFlag = True Then
                            MsgBox("未払科目を削除しました．", MsgBoxStyle.Information)
                        Else
                            MsgBox("新年度(" & CStr(NextYear) & "年度)の未払科目を削除しました．", MsgBoxStyle.Information)
                        End If
                    ElseIf SSTabSel.SelectedIndex = 1 Then
                        If NextFlag = True Then
                            MsgBox("預金科目を削除しました．", MsgBoxStyle.Information)
                        Else
                            MsgBox("新年度(" & CStr(NextYear) & "年度)の預金科目を削除しました．", MsgBoxStyle.Information)
                        End If
                    End If
                End If
            Catch ex As Exception
                ' After the rollback the error is shown and execution carries on past End Try.
                DB.RollbackTrans()

                If SSTabSel.SelectedIndex = 0 Then
                    MessageBox.Show(Me, _
                                    "未払科目の削除に失敗しました。" & vbCrLf & ex.Message, _
                                    Application.ProductName, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)
                ElseIf SSTabSel.SelectedIndex = 1 Then
                    MessageBox.Show(Me, _
                                    "預金科目の削除に失敗しました。" & vbCrLf & ex.Message, _
                                    Application.ProductName, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)
                End If
            End Try

            ' Reached after a committed delete or a rolled-back failure. It reloads the active
            ' tab's list, sets DelFlag and resets the form through comCancel_Click.
            If SSTabSel.SelectedIndex = 0 Then
                SetMibarai()
            ElseIf SSTabSel.SelectedIndex = 1 Then
                SetYokin()
            End If
            DelFlag = True
            comCancel_Click(comCancel, New System.EventArgs())
        End If
        ' Reached after the balance dialog's Yes or after the first confirmation's No, but not on
        ' any of the Exit Sub paths above.
        EditNew = False
    End Sub

    Private Sub comEntery_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comEntery.Click
        ' Saves only the active tab. A True result from the save routine calls that tab's control
        ' routine with False.
        Select Case SSTabSel.SelectedIndex
            Case 0
                If Save_Mibarai() = True Then
                    MibaraiControl(False)
                End If
            Case 1
                If Save_Yokin() = True Then
                    YokinControl(False)
                End If
        End Select
        ' Delete is disabled after every save attempt, whether it succeeded or not.
        comDelete.Enabled = False
    End Sub

    Private Sub comPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrint.Click
        'SQL文
        Dim SQL As System.Text.StringBuilder
        'DB
        Dim DBImport As ADODB.Recordset

        ' 2006-07-19 ST
        Dim Code900Cnt As Integer = 0
        ' The two counts are passed to XlsPrint next to the row sets. A null count falls back to
        ' 0.
        Dim Code101Cnt As Integer = 0
        ' 2006-07-19 ED

        Cursor.Current = Cursors.WaitCursor

        ' 2006-07-19 ST
        'SQL定義
        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine(" COUNT(*) AS RecordCount")
        SQL.AppendLine("FROM")
        SQL.AppendLine(" M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine(" 集計先コード = " & CStr(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI))
        SQL.AppendLine(" AND 事業区分 = " & BusinessType.ToString)

        'oradodb設定
        DBImport = New ADODB.Recordset
        ' Only the first row of the COUNT result is read, so a forward-only, read-only cursor is
        ' enough.
        DBImport.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            If DBImport.EOF() = False Then
                Code900Cnt = IIf(IsDBNull(DBImport.Fields("RecordCount").Value), 0, DBImport.Fields("RecordCount").Value)
            End If
        Finally
            DBImport.Close()
            DBImport = Nothing
        End Try

        'SQL定義
        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine(" COUNT(*) AS RecordCOunt")
        SQL.AppendLine("FROM")
        SQL.AppendLine(" M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine(" (")
        ' The deposit count covers five aggregation codes, the same five the deposit row query
        ' below filters on. The count therefore matches the number of rows fetched for this 事業区分.
        SQL.AppendLine(" 集計先コード = " & CStr(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TOUZA_YOKIN))
        SQL.AppendLine(" OR 集計先コード = " & CStr(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_FUTU_YOKIN))
        SQL.AppendLine(" OR 集計先コード = " & CStr(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_YOKIN))
        SQL.AppendLine(" OR 集計先コード = " & CStr(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_TUMITATE))
        SQL.AppendLine(" OR 集計先コード = " & CStr(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TUTI_YOKIN))
        SQL.AppendLine(" )")
        SQL.AppendLine(" AND 事業区分 = " & BusinessType.ToString)

        'oradodb設定
        DBImport = New ADODB.Recordset
        DBImport.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            If DBImport.EOF() = False Then
                Code101Cnt = IIf(IsDBNull(DBImport.Fields("RecordCount").Value), 0, DBImport.Fields("RecordCount").Value)
            End If
        Finally
            DBImport.Close()
            DBImport = Nothing
        End Try
        ' 2006-07-19 ED

        'SQL定義
        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  集計先コード = " & CStr(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI))
        SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

        ' OptionCode sets the order of the unpaid list: by 科目コード when checked, otherwise by フリガナ.
        If OptionCode.Checked = True Then
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  科目コード")
        Else
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  フリガナ")
        End If

        'oradodb設定

        DBImport = New ADODB.Recordset
        DBImport.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        Dim DBImport101 As ADODB.Recordset

        '2006-08-03 ST
        'SQL定義
        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  (")
        SQL.AppendLine("  集計先コード = " & CStr(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TOUZA_YOKIN))
        SQL.AppendLine("  OR 集計先コード = " & CStr(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_FUTU_YOKIN))
        SQL.AppendLine("  OR 集計先コード = " & CStr(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_YOKIN))
        SQL.AppendLine("  OR 集計先コード = " & CStr(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_TUMITATE))
        SQL.AppendLine("  OR 集計先コード = " & CStr(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TUTI_YOKIN))
        SQL.AppendLine("  )")

        SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)
        ' Deposits are ordered by 集計先コード first, so accounts of the same deposit kind come out
        ' grouped, then by 科目コード within each group.
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine("  集計先コード,")
        SQL.AppendLine("  科目コード")
        'oradodb設定
        DBImport101 = New ADODB.Recordset
        DBImport101.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        '2006-08-03 ED

        Try
            ' Printing goes ahead when either list has rows. XlsPrint then receives both sets, and
            ' one of them may be empty.
            If (DBImport.EOF() = False Or DBImport101.EOF() = False) Then
                XlsPrint(DBImport, DBImport101, Code900Cnt, Code101Cnt)
            Else
                MessageBox.Show(Me, "印刷するデータは見つかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Finally
            ' Both recordsets are closed whether XlsPrint ran, the no-data message was shown or an
            ' exception occurred.
            DBImport.Close()
            ' 2006-08-03 ST
            DBImport101.Close()
            ' 2006-08-03 ED
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Compares the unpaid tab's code, name and furigana boxes with the stored M_科目 row for the
    ''' selected fixed code. If any of them differ, it offers to save through comEntery_Click. The
    ''' check is skipped while a new row is being entered or while the code box is disabled.
    ''' </summary>
    Private Sub DBGridMibarai_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' INSERT INTO の場合，処理対象外とする
        If EditNew = True Then Exit Sub
        If (txtMibaraiCode.Enabled = True) Then
            Dim IsChange As Boolean = False
            Dim KamokuRS As ADODB.Recordset
            Dim SQL As New System.Text.StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目")
            SQL.AppendLine("WHERE")
            ' _lblKoteiCode_0.Text goes into the SQL as it stands, so it must hold a numeric fixed
            ' code for the query to run.
            SQL.AppendLine("  固定コード = " & _lblKoteiCode_0.Text)
            SQL.AppendLine("  AND 事業区分 = " & CStr(BusinessType))
            'oradodb設定
            KamokuRS = New ADODB.Recordset
            KamokuRS.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                ' If no row is found, IsChange stays False and no save is offered.
                If KamokuRS.EOF = False Then
                    If txtMibaraiCode.Text <> KamokuRS.Fields("科目コード").Value Then
                        IsChange = True
                    End If
                    If txtMibaraiKamoku.Text <> KamokuRS.Fields("科目名").Value Then
                        IsChange = True
                    End If
                    If txtKana.Text <> KamokuRS.Fields("フリガナ").Value Then
                        IsChange = True
                    End If
                End If
            Finally
                KamokuRS.Close()
            End Try
            ' 変更のあり・なし判定
            If IsChange = True Then
                ' 更新メニュー表示
                If MsgBox("データは変更されています．登録を行いますか？", _
                        MsgBoxStyle.Question + MsgBoxStyle.YesNo) _
                            = MsgBoxResult.Yes Then
                    '更新
                    comEntery_Click(comEntery, New System.EventArgs())
                End If
            End If
        End If
    End Sub

    Private Sub frmEnt_MibaraiYokin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '---------<< 共通 >>---------'
        IsInitialize = False

        ' フォームの最小サイズを設定
        Me.MinimumSize = Me.Size

        ClassMenu.MenuDisable(Me, 61536)

        ' タイトルバーに経理区分名を含む 
        Me.Text = Me.Text & " - " & GetKeiriName()

        ' ダブルバッファリングを設定（画面のちらつきを抑える）
        Call EnableDoubleBuffering(grdMibarai)
        Call EnableDoubleBuffering(grdYokin)

        '選択されている課税区分により、タックス選択欄の表示／非表示を制御する
        Select Case SelectedTaxCode
            Case 0
                LabelTaxType.Visible = False
                cmbTaxType.Visible = False
            Case 1
                LabelTaxType.Visible = True
                cmbTaxType.Visible = True
            Case 2
                LabelTaxType.Visible = True
                cmbTaxType.Visible = True
            Case Else
                LabelTaxType.Visible = False
                cmbTaxType.Visible = False
        End Select

        ' 演算処理中ラベルを消去
        lblNowCalcu.Visible = False
        ' 進行状況表示バーを消去
        ProgressBar1.Visible = False

        lblTitle.Text = " ｻｰﾋﾞｽ区分：【 " & GetKeiriName() & " 】"
        ' 初期設定
        comDelete.Enabled = False
        comCancel.Enabled = False
        comEntery.Enabled = False
        _lblKoteiCode_0.Text = ""
        _lblKoteiCode_1.Text = ""
        txtMibaraiCode.Text = ""
        txtMibaraiKamoku.Text = ""
        txtKana.Text = ""
        txtYokinCode.Text = ""
        txtYokinKamoku.Text = ""
        cmbYokin.Text = ""
        SSTabSel.SelectedIndex = 0
        ' The unpaid tab is made active first, and TabMsg receives that index.
        TabMsg(CShort(SSTabSel.SelectedIndex))

        'control flag of save mibarai yokin
        DelFlag = False
        EndCheck = False

        Dim SQL As System.Text.StringBuilder
        Dim rs As ADODB.Recordset
        Dim i As Object
        Dim rs2 As ADODB.Recordset
        Dim DB2 As ADODB.Connection
        Dim id As Integer

        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  固定コード = " & CStr(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI))
        SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

        rs2 = New ADODB.Recordset
        rs2.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            ' ParentType takes 種別 from the account whose fixed code is KAMOKU_FUSAI_MIBARAI, and
            ' becomes 1 when that column is null. If no such row exists, ParentType keeps the
            ' value it had before.
            If rs2.EOF = False Then
                ParentType = IIf(IsDBNull(rs2.Fields("種別").Value), 1, rs2.Fields("種別").Value)
            End If
        Finally
            rs2.Close()
        End Try

        id = 90899
        '次年度が存在するかを調べる処理

        NextFlag = False
        ' These three flags are reset before the checks below set them. comDelete_Click reads them
        ' when it words its success messages.
        KessanFlag = False
        NextYear = 0

        Dim NKeiriCnt As Long
        NKeiriCnt = 0


        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_施設経理区分")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Code = " & BusinessType.ToString)

        rs = New ADODB.Recordset
        rs.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            If (rs.EOF = False) Then
                ' The 決算処理中 column of this 事業区分's row sets KessanFlag. If there is no row,
                ' KessanFlag stays False.
                If rs.Fields("決算処理中").Value = True Then
                    KessanFlag = True
                End If
            End If
        Finally
            rs.Close()
        End Try


        If KessanFlag = True Then
            ' During closing, this block runs when the open database is not the temp file and the
            ' temp file exists. Names are compared in lower case, so names differing only in
            ' letter case count as the same file. NextFlag is then set, and the earliest Year for
            ' this 事業区分 in the temp file's M_月次締 becomes NextYear.
            If Not (StrConv(mdbName, VbStrConv.Lowercase) = StrConv(TempMdbName, VbStrConv.Lowercase)) And File.Exists(TempMdbName) Then
                NextFlag = True
                DB2 = New ADODB.Connection
                DBOpen(DB2, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  MIN(Year) AS NextYear")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_月次締")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " & CStr(BusinessType))
                rs2 = New ADODB.Recordset
                rs2.Open(SQL.ToString, DB2, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                Try
                    If (rs2.EOF = False) Then
                        NextYear = rs2.Fields("NextYear").Value
                    End If
                Finally
                    rs2.Close()
                    ' Finally closes both the recordset and the second Jet connection, so the temp
                    ' file is not left open.
                    DB2.Close()
                End Try
            End If
        ElseIf StrConv(mdbName, VbStrConv.Lowercase) = StrConv(TempMdbName, VbStrConv.Lowercase) Then
            KessanFlag = True
            SQL = New System.Text.StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  MIN(Year) AS NextYear")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_月次締")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  事業区分 = " & CStr(BusinessType))
            rs2 = New ADODB.Recordset
            rs2.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If (rs2.EOF = False) Then
                    NextYear = rs2.Fields("NextYear").Value
                End If
            Finally
                rs2.Close()
            End Try
        End If

        Dim strAddCboItem As ModuleComboBox.ComboItem
        'フォームにタックスリスト
        For i = 0 To ArryTaxType.Count - 1
            ' Empty entries in ArryTaxType are skipped. Each added item carries the tax name and
            ' the code GetTaxCode returns for that name.
            If ArryTaxType.Item(i) <> "" Then
                strAddCboItem = New ModuleComboBox.ComboItem(ArryTaxType.Item(i), GetTaxCode(ArryTaxType.Item(i)), "")
                Me.cmbTaxType.Items.Add(strAddCboItem)
            End If
        Next i

        If Me.cmbTaxType.Items.Count > 0 Then
            Me.cmbTaxType.SelectedIndex = 0
            ' Setting MaxDropDownItems to the item count lets the whole list drop down without
            ' scrolling.
            Me.cmbTaxType.MaxDropDownItems = Me.cmbTaxType.Items.Count
        End If

        ' フォームコントロール初期化
        _lblKoteiCode_0.Text = GetKeiriName() & "だけに登録"

        Dim RSCount As ADODB.Recordset
        Dim Count As Long

        ' Counts every M_施設経理区分 row across all 事業区分. That total sets the upper bound of Arr_BT
        ' below.
        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  COUNT(*) AS RecordCount")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_施設経理区分")

        RSCount = New ADODB.Recordset
        RSCount.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            Count = 0
            If (RSCount.EOF = False) Then
                Count = RSCount.Fields("RecordCount").Value
            End If
        Finally
            RSCount.Close()
        End Try

        Dim rsBKB As ADODB.Recordset
        Dim iBKB As Integer

        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_施設経理区分")

        rsBKB = New ADODB.Recordset
        rsBKB.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            If (rsBKB.EOF = False) Then
                ' An upper bound of Count gives Count + 1 slots, and codes fill them from index 0
                ' in recordset order. For example, with 3 rows, indices 0 to 2 receive codes and
                ' index 3 stays 0.
                Arr_BT = New Integer(Count) {}
                iBKB = 0

                Do Until rsBKB.EOF
                    Arr_BT(iBKB) = rsBKB.Fields("Code").Value
                    rsBKB.MoveNext()
                    iBKB = iBKB + 1
                Loop

            End If
        Finally
            rsBKB.Close()
        End Try

        ' Checking OptionCode makes the unpaid printout default to 科目コード order.
        OptionCode.Checked = True

        ' Both tabs are filled, and both control routines receive False, the same argument
        ' comEntery_Click passes after a successful save.
        SetMibarai()
        SetYokin()
        MibaraiControl(False)
        YokinControl(False)

        TargetForm = Me

        TargetForm = Nothing

        ' IsInitialize stays False for the whole load and becomes True only after every step above
        ' has finished.
        IsInitialize = True     '初期化処理終了
    End Sub
End Class
