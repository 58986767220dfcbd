' Runs the year-end rollover for every accounting division. It works across the main database file
' and a temporary database file, and shows each division's progress in a grid. On load, the grid
' is filled with the division tables of both files. On start, the handler checks for locks, purges
' stale month-close and budget rows, and refuses to run while any division is not at month 3 or
' holds unposted vouchers. It then archives the main file, calls Renewal for each main-file
' division, swaps the temporary file in as the main file, and calls ReCalculation for each
' temporary-file division. Column 3 of the grid holds an enumStatus value that SetGridStatus
' writes and GridKeiriKubun_CellFormatting renders as a coloured label.
Option Strict Off
Option Explicit On

Imports ADODB
Imports ZDBL.ClassMdbUtils
Partial Friend Class frmYear
    Inherits System.Windows.Forms.Form

#Region "グリッドのステータス"
    ''' <summary>
    ''' Progress codes stored as integers in grid column 3. The CellFormatting handler maps
    ''' NendoMatu through ReCalc to labels, while ResetGridStatus writes an empty string rather than
    ''' None.
    ''' </summary>
    Private Enum enumStatus
        None = 0
        NendoMatu = 1
        Denpyo = 2
        Zandaka = 3
        ReCalc = 4
    End Enum
#End Region

#Region "計理区分用"
    ''' <summary>
    ''' Pairs a division code with its name; the rollover buffers these in ArrayLists so its two
    ''' loops run after their read connections have closed.
    ''' </summary>
    Private Structure stKeiri
        ''計理区分
        Dim Type As Integer
        ''区分名
        Dim Name As String
    End Structure
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' グリッドのステータスセット
    ''' </summary>
    ''' <param name="KeiriKubun">経理区分コード</param>
    ''' <param name="Mode">設定するステータス</param>
    ''' <remarks></remarks>
    Private Sub SetGridStatus(ByVal KeiriKubun As Integer, ByVal Mode As enumStatus)
        ' Scans rows in order, comparing column 0 (the division code) and updating only the first
        ' match; an unknown code changes nothing. For example, with rows coded 1, 2, 3 and
        ' KeiriKubun 2, row index 1 gets the status.
        Dim i As Integer
        For i = 0 To GridKeiriKubun.Rows.Count - 1
            If CInt(GridKeiriKubun.Item(0, i).Value) = KeiriKubun Then
                GridKeiriKubun.Item(3, i).Value = Mode
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' グリッドのステータスクリアー
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetGridStatus()
        Dim i As Integer
        For i = 0 To GridKeiriKubun.Rows.Count - 1
            ' An empty string fails IsNumeric in the CellFormatting handler, so every status cell
            ' renders blank again.
            GridKeiriKubun.Item(3, i).Value = ""
        Next
    End Sub

    ''' <summary>
    ''' 年次更新を開始します
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub comStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comStart.Click
        Dim i As Integer
        Dim KeiriList As New ArrayList
        Dim NyuryokuKeiriList As New ArrayList
        Dim OldMdb As String
        Dim OutMsg As String = ""
        Dim rs As ADODB.Recordset
        Dim sql As New System.Text.StringBuilder
        Dim TmpCon As ADODB.Connection
        Dim ErrMsg As String
        Dim result As DialogResult
        Try
            ' The shared connection must be closed first, otherwise this process itself would keep
            ' the lock files in use and the deletes below would fail.
            If DB.State <> ADODB.ObjectStateEnum.adStateClosed Then
                DB.Close()
            End If

            Try
                Dim dirName As String = System.IO.Path.GetDirectoryName(mdbName)
                ' Builds the lock-file path beside the database, e.g. C:\d\Book.mdb gives
                ' C:\d\Book.LDB. File.Delete does not throw for a missing file but does throw
                ' while another process holds it open, which is treated as another computer using
                ' the data.
                Dim dbName As String = dirName & "\" & System.IO.Path.GetFileNameWithoutExtension(mdbName) & ".LDB"
                System.IO.File.Delete(dbName)
                dbName = dirName & "\" & System.IO.Path.GetFileNameWithoutExtension(TempMdbName) & ".LDB"
                System.IO.File.Delete(dbName)
            Catch ex As Exception
                MessageBox.Show(Me, "他のコンピュータが財務会計を使用しているため年次更新はできません。" & vbCrLf & "他のコンピュータの財務会計を閉じて実行してみてください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.DoEvents()
                ' Reopens the shared connection before leaving so the rest of the program keeps a
                ' working database.
                DB.Open()
                Exit Sub
            End Try

            If DB.State = ADODB.ObjectStateEnum.adStateClosed Then
                DB.Open()
            End If
            ''' グリッドのステータスをクリアー
            Call ResetGridStatus()
            ''' ゴミデータを削除
            Call DeleteGomiData()

            '''' 年度末更新チェック

            sql = New System.Text.StringBuilder
            ' After DeleteGomiData only the latest month of each division has 処理フラグ False, so a
            ' False row that is not month 3 means that division has not reached month 3; each such
            ' division is marked in the grid.
            sql.AppendLine("SELECT")
            sql.AppendLine("  M_月次締.事業区分")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_月次締 LEFT JOIN M_施設経理区分 ON M_月次締.事業区分 = M_施設経理区分.Code")
            sql.AppendLine("WHERE")
            sql.AppendLine("  M_月次締.処理フラグ = False")
            sql.AppendLine("  AND M_月次締.Month <> 3")
            sql.AppendLine("GROUP BY")
            sql.AppendLine("  M_月次締.事業区分")

            rs = New Recordset
            rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Dim key As Integer

            Try
                If rs.EOF = False Then

                    While rs.EOF = False

                        key = rs.Fields("事業区分").Value
                        Call SetGridStatus(key, enumStatus.NendoMatu)

                        rs.MoveNext()
                    End While

                    ' The message is shown after the loop so that every offending division is
                    ' already marked when the user sees it; Exit Sub still runs the Finally that
                    ' closes rs.
                    MessageBox.Show(Me, "全サービス区分の処理月を３月にしてください。年次更新処理を中止します。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Finally
                rs.Close()
            End Try

            '''' 未登録伝票チェック
            sql = New System.Text.StringBuilder
            ' Finds divisions owning vouchers that are neither held (保留伝票) nor registered (本登録);
            ' any hit marks those rows and aborts like the month check.
            sql.AppendLine("SELECT")
            sql.AppendLine("  M_仕訳伝票.事業区分")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_仕訳伝票")
            sql.AppendLine("WHERE")
            sql.AppendLine("  M_仕訳伝票.保留伝票 = False")
            sql.AppendLine("  AND M_仕訳伝票.本登録 = False")
            sql.AppendLine("GROUP BY")
            sql.AppendLine("  M_仕訳伝票.事業区分")
            rs = New Recordset
            rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                If rs.EOF = False Then

                    While rs.EOF = False

                        key = rs.Fields("事業区分").Value
                        Call SetGridStatus(key, enumStatus.Denpyo)

                        rs.MoveNext()
                    End While

                    MessageBox.Show(Me, "処理月の伝票が元帳転記されていません。" & vbCrLf & "元帳転記をするか、削除してから年次更新を行ってください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Finally
                rs.Close()
            End Try

            '''' 計理区分の先読み

            sql = New System.Text.StringBuilder
            ' Division list of the main file, read before anything changes; it drives the Renewal
            ' loop.
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_施設経理区分")
            sql.AppendLine("ORDER BY")
            sql.AppendLine("  M_施設経理区分.Code")
            rs = New Recordset
            rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                If rs.EOF = False Then

                    i = 0
                    While rs.EOF = False

                        Dim KeiriRow As New stKeiri
                        KeiriRow.Type = rs.Fields("Code").Value
                        KeiriRow.Name = If(IsDBNull(rs.Fields("区分名").Value), "", rs.Fields("区分名").Value)
                        KeiriList.Add(KeiriRow)

                        rs.MoveNext()

                        i += 1
                    End While
                End If
            Finally
                rs.Close()
            End Try

            ' A separate connection reads the temporary file's divisions, which drive the
            ' ReCalculation loop after the file swap.
            TmpCon = New Connection
            DBOpen(TmpCon, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)


            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_施設経理区分")
            sql.AppendLine("ORDER BY")
            sql.AppendLine("  M_施設経理区分.Code")
            rs = New Recordset
            rs.Open(sql.ToString, TmpCon, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                If rs.EOF = False Then

                    i = 0
                    While rs.EOF = False

                        Dim NyuryokuKeiri As New stKeiri
                        NyuryokuKeiri.Type = rs.Fields("Code").Value
                        NyuryokuKeiri.Name = IIf(IsDBNull(rs.Fields("区分名").Value), "", rs.Fields("区分名").Value)
                        NyuryokuKeiriList.Add(NyuryokuKeiri)

                        rs.MoveNext()

                        i += 1
                    End While
                End If
            Finally
                rs.Close()
            End Try

            TmpCon.Close()

            '''' 開始ダイアログ
            Dim msg As String
            msg = "年次更新後は元に戻りません。バックアップを行っていない場合は実施してください。" + vbCrLf + "年次更新を開始します。よろしいですか？"
            ' Answering No leaves both files untouched, since nothing has been written except by
            ' DeleteGomiData.
            result = MessageBox.Show(Me, msg, Me.Text, _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Application.DoEvents()

            If result = DialogResult.No Then
                Exit Sub
            End If

            ' Disabled because the DoEvents calls below pump messages and a second click would
            ' start a second run.
            comStart.Enabled = False

            LabelStatus.Text = "年次更新の準備中です..."

            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            '''' 一時dbの作成
            If System.IO.File.Exists(TempMdbName) = False Then
                ' The temporary database is rebuilt by another form when it is missing, because
                ' Renewal writes into it.
                frmSys_InitializNextDB.F_MakeTempDB()
            End If

            ' Archive name is the main file name plus the previous year, e.g. Book.mdb with
            ' OperateYear 5 gives Book4.mdb in the same folder.
            OldMdb = System.IO.Path.GetDirectoryName(mdbName) & "\" & System.IO.Path.GetFileNameWithoutExtension(mdbName) & (OperateYear - 1).ToString & ".mdb"
            If System.IO.File.Exists(OldMdb) Then
                ' File.Copy without overwrite throws when the target exists, so an older archive
                ' of the same year is removed first.
                System.IO.File.Delete(OldMdb)
            End If

            Try
                ' A copy failure aborts here, before any division is rolled over.
                System.IO.File.Copy(mdbName, OldMdb)

            Catch ex As Exception
                MessageBox.Show(Me, "年次更新に失敗しました。" & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            '''' 施設計理区分と利用者管理詳細区分の読み込み
            Dim OperateYearBak As Integer = OperateYear

            DB.Close()
            ' Reopens the shared connection on the main file for the Renewal calls.
            DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)

            lblMsg.Text = ""
            ProgressBar1.Value = 0
            ProgressBar2.Value = 0

            Dim wkBusinessType As Integer
            ' BusinessType is overwritten per division in both loops and restored from this copy
            ' at the end.
            wkBusinessType = BusinessType

            '''' プログレスバーの初期セット
            ProgressBar1.Minimum = 0
            ' One step per main division, one per temporary division, plus one for the file swap;
            ' e.g. 3 and 4 divisions give a maximum of 8.
            ProgressBar1.Maximum = KeiriList.Count + NyuryokuKeiriList.Count + 1
            ProgressBar1.Value = 0

            '''' 年次更新
            Dim Keiri As stKeiri
            For i = 0 To KeiriList.Count - 1

                Keiri = KeiriList.Item(i)
                ' Renewal and the helpers it calls see the division through the shared
                ' BusinessType as well as the argument.
                BusinessType = Keiri.Type

                LabelStatus.Text = Keiri.Name & "年度更新の実行中です..."
                Me.Refresh()
                Call Renewal(ProgressBar2, BusinessType, OldMdb, TempMdbName, lblMsg)

                CheckDeleteMibaraiIkkatu(Keiri.Type, OperateYearBak, TempMdbName)

                ' Marks the row 更新 once this division's Renewal and CheckDeleteMibaraiIkkatu have
                ' returned.
                SetGridStatus(BusinessType, enumStatus.Zandaka)
                ' Assigning a value above Maximum throws ArgumentOutOfRangeException, so each
                ' increment is guarded.
                If ProgressBar1.Value < ProgressBar1.Maximum Then
                    ProgressBar1.Value = ProgressBar1.Value + 1
                End If
            Next

            LabelStatus.Text = ""
            ' Closed so the main file is not held open when it is deleted and overwritten.
            DB.Close()

            '''' 現在使用中のデータベースと一時的に使用しているファイルを交換
            System.IO.File.Delete(mdbName)
            ' The temporary file, now holding the rolled-over data, becomes the main file; the
            ' temporary copy itself stays and is reused as the compaction target below.
            System.IO.File.Copy(TempMdbName, mdbName)
            DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)

            '''' ステータスリセット
            Call ResetGridStatus()

            If ProgressBar1.Value < ProgressBar1.Maximum Then
                ProgressBar1.Value = ProgressBar1.Value + 1
            End If

            '''' 更新がなかった経理区分をチェックして必要に応じて
            '''' データを作成
            Dim Keiri2 As stKeiri
            For i = 0 To NyuryokuKeiriList.Count - 1

                Keiri2 = NyuryokuKeiriList.Item(i)
                ' ReCalculation takes no division argument, so it depends on this assignment of
                ' the shared BusinessType and runs against the swapped main file.
                BusinessType = Keiri2.Type

                LabelStatus.Text = Keiri2.Name & "初期設定の実行中です..."
                LabelStatus.Refresh()
                Call ReCalculation(ProgressBar2, lblMsg)

                SetGridStatus(BusinessType, enumStatus.ReCalc)
                If ProgressBar1.Value < ProgressBar1.Maximum Then
                    ProgressBar1.Value = ProgressBar1.Value + 1
                End If
            Next

            '''' 決算処理中のフラグを全部下げる
            sql = New System.Text.StringBuilder
            ' No WHERE clause, so 決算処理中 is cleared on every division row.
            sql.AppendLine("UPDATE")
            sql.AppendLine("  M_施設経理区分")
            sql.AppendLine("SET")
            sql.AppendLine("  決算処理中 = False")
            DB.Execute(sql.ToString)

            ' CompactDB returns an empty string on success; any other text is an error message,
            ' and the run stops before the temporary file is deleted.
            ErrMsg = ZDBL.ClassMdbUtils.CompactDB(System.IO.Path.GetDirectoryName(Application.ExecutablePath), DB, TempMdbName, False)
            If ErrMsg <> "" Then
                MessageBox.Show(Me, ErrMsg, "年次更新", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            System.IO.File.Delete(TempMdbName)

            ' Restores the division that was selected before the run.
            BusinessType = wkBusinessType
            DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)

            ' Calls the main menu's selection handler directly so it reloads its view for the
            ' restored division.
            frmSimpleMenu.cmbKeiriType_SelectedIndexChanged(Nothing, New EventArgs)


            'プロンプトのカーソルをDefaultに戻す
            Cursor.Current = System.Windows.Forms.Cursors.Default

            MessageBox.Show(Me, "年次更新は完了しました。", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Me.Close()

        Catch ex As Exception
            ' Any failure after the checks only reports the message; files already copied, deleted
            ' or swapped stay as they are.
            MessageBox.Show(Me, ex.Message, "年次更新", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmYear_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & " - 全区分"
        ' The grid is display-only and shows progress during the run.
        GridKeiriKubun.Enabled = False
        lblMsg.Text = ""
        LabelStatus.Text = ""
        Frame1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle

        TargetForm = Me
        TargetForm = Nothing
        ' Fills the grid before the user can press start, so SetGridStatus has rows to mark.
        Call NewOldKeiriList()
    End Sub

    ''' <summary>
    ''' 経理区分リスト
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub NewOldKeiriList()

        Dim i As Integer
        Dim Exist As Boolean
        Dim OpenDB As Recordset
        Dim sql As System.Text.StringBuilder

        ' Grid columns: 0 is the code, 1 is the name in the main file, 2 is the name in the
        ' temporary file and 3 is the status.
        GridKeiriKubun.Rows.Clear()

        '''' ログインしているdbの全区分
        Dim DB1 As New Connection
        ' A private connection is used so the shared DB connection is not disturbed; the Finally
        ' closes it even if the query fails.
        DBOpen(DB1, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)

        Try
            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  M_施設経理区分.Code,")
            sql.AppendLine("  M_施設経理区分.区分名")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_施設経理区分")
            sql.AppendLine("ORDER BY")
            sql.AppendLine("  M_施設経理区分.Code")

            OpenDB = New Recordset
            OpenDB.Open(sql.ToString, DB1, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                If OpenDB.EOF = False Then

                    While OpenDB.EOF = False
                        Dim row As New DataGridViewRow
                        row.CreateCells(GridKeiriKubun)
                        row.Cells(0).Value = OpenDB.Fields("Code").Value
                        ' ToString turns a null name into an empty string; a missing name column
                        ' would otherwise leave the cell null.
                        row.Cells(1).Value = OpenDB.Fields("区分名").Value.ToString
                        GridKeiriKubun.Rows.Add(row)
                        OpenDB.MoveNext()
                    End While
                End If
            Finally
                OpenDB.Close()
            End Try
        Finally
            DB1.Close()
        End Try

        '''' tempdbの全区分
        Dim DB2 As New Connection
        DBOpen(DB2, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)

        Try
            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  M_施設経理区分.Code,")
            sql.AppendLine("  M_施設経理区分.区分名")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_施設経理区分")
            sql.AppendLine("ORDER BY")
            sql.AppendLine("  M_施設経理区分.Code")

            OpenDB = New Recordset
            OpenDB.Open(sql.ToString, DB2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            Try
                If OpenDB.EOF = False Then

                    OpenDB.MoveLast()
                    OpenDB.MoveFirst()
                End If

                i = 0
                While OpenDB.EOF = False
                    Exist = False
                    ' Matches the temporary file's division to a main-file row by code. For
                    ' example, main codes 1, 2 and temporary codes 2, 3 give row 1 with only name
                    ' 1, row 2 with both names and a new row 3 with only name 2.
                    For i = 0 To GridKeiriKubun.Rows.Count - 1
                        ' With Option Strict Off this compares the two Object values by their
                        ' runtime values, so a numeric code in the cell and in the field compare
                        ' equal.
                        If GridKeiriKubun.Rows(i).Cells(0).Value = OpenDB.Fields("Code").Value Then
                            Exist = True
                            GridKeiriKubun.Rows(i).Cells(2).Value = OpenDB.Fields("区分名").Value
                            Exit For
                        End If
                    Next

                    If Exist = False Then
                        Dim row As New DataGridViewRow
                        row.CreateCells(GridKeiriKubun)
                        row.Cells(0).Value = OpenDB.Fields("Code").Value
                        row.Cells(2).Value = OpenDB.Fields("区分名").Value.ToString
                        GridKeiriKubun.Rows.Add(row)
                    End If

                    OpenDB.MoveNext()
                End While
            Finally
                OpenDB.Close()
            End Try
        Finally
            DB2.Close()
        End Try

    End Sub

    ''' <summary>
    ''' 処理月がない等のゴミデータを削除
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteGomiData()

        ' The same cleanup is applied to the main file and to the temporary file.
        Dim DBFileList(1) As String
        Dim i, j, year, month As Integer
        ' Declared outside the file loop and never cleared, so the second file's pass also visits
        ' codes read from the first; a code with no month-close rows just yields an empty
        ' recordset.
        Dim TmpList As New ArrayList
        Dim sql As System.Text.StringBuilder
        Dim rs As ADODB.Recordset

        '''' 処理対象ファイル
        DBFileList(0) = ModuleZaimu.mdbName
        DBFileList(1) = ModuleZaimu.TempMdbName

        '''' 全てのdbの処理月を削除
        For i = 0 To DBFileList.Length - 1

            ' This local connection shadows the shared DB inside the loop, so closing it never
            ' touches the shared connection.
            Dim DB As New Connection
            DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBFileList(i))

            Try
                '''' DBから対象年度の施設計理区分のオブジェクトを作成
                sql = New System.Text.StringBuilder
                sql.AppendLine("SELECT")
                sql.AppendLine("  Code")
                sql.AppendLine("FROM")
                sql.AppendLine("  M_施設経理区分")
                sql.AppendLine("ORDER BY")
                sql.AppendLine("  Code")

                rs = New Recordset
                rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                Try
                    If rs.EOF = False Then

                        j = 0
                        While rs.EOF = False

                            TmpList.Add(rs.Fields("Code").Value)

                            rs.MoveNext()
                            j += j
                        End While
                    End If
                Finally
                    rs.Close()
                End Try

                '''' 計理区分の数量だけループをする
                For j = 0 To TmpList.Count - 1

                    '''' 経理区分ごとの処理月を降順で検索（処理月を末尾から繰る為、リストの末尾から順にコマンドを実行している）
                    sql = New System.Text.StringBuilder
                    ' Rows come newest first. The newest gets 処理フラグ False, each older distinct
                    ' month gets True, and repeats of the month just seen are deleted. For
                    ' example, months 4, 3, 3, 2 become 4 False, 3 True, the second 3 deleted and
                    ' 2 True.
                    sql.AppendLine("SELECT")
                    sql.AppendLine("  M_月次締.処理フラグ,")
                    sql.AppendLine("  M_月次締.事業区分,")
                    sql.AppendLine("  M_月次締.Year,")
                    sql.AppendLine("  M_月次締.Month")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  M_月次締")
                    sql.AppendLine("WHERE")
                    sql.AppendLine("  M_月次締.事業区分 = " & CInt(TmpList(j)).ToString)
                    sql.AppendLine("ORDER BY")
                    sql.AppendLine("  M_月次締.Year DESC,")
                    sql.AppendLine("  M_月次締.Month DESC")
                    rs = New Recordset
                    ' A keyset cursor with pessimistic locking allows the in-place Update and
                    ' Delete calls while walking the rows.
                    rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
                    Try
                        If rs.EOF = False Then

                            rs.Fields("処理フラグ").Value = False
                            year = rs.Fields("Year").Value
                            month = rs.Fields("Month").Value
                            rs.Update()

                            rs.MoveNext()

                            '''' 順序が逆転して月を繰っていくため、検出した次月と同値し且つその前月、前々月等を削除
                            '''' その月より若い月のデータは有効とする
                            While rs.EOF = False

                                ' Year and month hold the last row kept, so only adjacent
                                ' duplicates after descending sorting are removed.
                                If year = rs.Fields("Year").Value And month = rs.Fields("Month").Value Then
                                    rs.Delete()

                                Else
                                    year = rs.Fields("Year").Value
                                    month = rs.Fields("Month").Value
                                    rs.Fields("処理フラグ").Value = True
                                    rs.Update()
                                End If
                                rs.MoveNext()
                            End While

                        End If
                    Finally
                        rs.Close()
                    End Try
                Next

                '''' ゴミデータを削除
                '''' 削除された事業区分の月次締、予算を削除
                sql = New System.Text.StringBuilder
                ' The RIGHT JOIN with Code IS NULL finds month-close rows whose division no longer
                ' exists in M_施設経理区分; each such division's rows are deleted.
                sql.AppendLine("SELECT DISTINCT")
                sql.AppendLine("  M_月次締.事業区分")
                sql.AppendLine("FROM")
                sql.AppendLine("  M_施設経理区分 RIGHT JOIN M_月次締 ON M_施設経理区分.Code = M_月次締.事業区分")
                sql.AppendLine("WHERE")
                sql.AppendLine("  M_施設経理区分.Code IS NULL")
                rs = New ADODB.Recordset
                rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                Try
                    While rs.EOF = False

                        sql = New System.Text.StringBuilder
                        sql.AppendLine("DELETE")
                        sql.AppendLine("FROM")
                        sql.AppendLine("  M_月次締")
                        sql.AppendLine("WHERE")
                        sql.AppendLine("  M_月次締.事業区分 = " & CInt(rs.Fields("事業区分").Value).ToString)
                        DB.Execute(sql.ToString)

                        rs.MoveNext()
                    End While
                Finally
                    rs.Close()
                End Try

                sql = New System.Text.StringBuilder
                ' Same orphan removal for budget rows in M_予算.
                sql.AppendLine("SELECT DISTINCT")
                sql.AppendLine("  M_予算.事業区分")
                sql.AppendLine("FROM")
                sql.AppendLine("  M_施設経理区分 RIGHT JOIN M_予算 ON M_施設経理区分.Code = M_予算.事業区分")
                sql.AppendLine("WHERE")
                sql.AppendLine("  M_施設経理区分.Code IS NULL")
                rs = New ADODB.Recordset
                rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                Try
                    While rs.EOF = False

                        sql = New System.Text.StringBuilder
                        sql.AppendLine("DELETE FROM")
                        sql.AppendLine("  M_予算")
                        sql.AppendLine("WHERE")
                        sql.AppendLine("  M_予算.事業区分 = " & CInt(rs.Fields("事業区分").Value).ToString)
                        DB.Execute(sql.ToString)

                        rs.MoveNext()
                    End While

                Finally
                    rs.Close()
                End Try
            Finally
                DB.Close()
            End Try
        Next
    End Sub

    Private Sub frmYear_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' 年次更新したかどうかを判定して表示する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub GridKeiriKubun_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles GridKeiriKubun.CellFormatting
        Dim Grid As DataGridView = CType(sender, System.Windows.Forms.DataGridView)
        ' Only the status column is formatted; setting e.Value changes the displayed text, while
        ' the stored integer stays for later checks.
        If e.ColumnIndex = 3 Then
            ' Skips the empty string written by ResetGridStatus and cells never set.
            If IsNumeric(Grid.Item(e.ColumnIndex, e.RowIndex).Value) = True Then
                Select Case CInt(Grid.Item(e.ColumnIndex, e.RowIndex).Value)
                    Case enumStatus.NendoMatu
                        ' Red marks the two states that block the run, dark blue marks a finished
                        ' Renewal and dark green a finished ReCalculation.
                        e.CellStyle.ForeColor = System.Drawing.Color.Red
                        e.Value = "３月"
                    Case enumStatus.Denpyo
                        e.CellStyle.ForeColor = System.Drawing.Color.Red
                        e.Value = "伝票"
                    Case enumStatus.Zandaka
                        e.CellStyle.ForeColor = System.Drawing.Color.DarkBlue
                        e.Value = "更新"
                    Case enumStatus.ReCalc
                        e.CellStyle.ForeColor = System.Drawing.Color.DarkGreen
                        e.Value = "済み"
                End Select
            End If
        End If
    End Sub
End Class
