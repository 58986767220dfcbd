''' <summary>
''' Runs the monthly close for the current accounting division and, when the INI setting enables it,
''' for other divisions flagged for batch monthly update whose months lag behind. comStart_Click
''' builds a list of (division, year-month) entries, with SetGetujiIkkatuKeiriKubun appending the
''' catch-up months. For each entry it checks for unposted slips and carries held slips forward.
''' Inside one transaction per entry it then builds balances, marks the M_月次締 row as processed and
''' adds the next month's row. When the month being opened matches the year-end month, it flags the
''' division as in settlement and prepares the next-year database through compaction,
''' InitializNextDB, Renewal and ReCalculation. comUndo_Click copies the file named by
''' BildBackUpName back over mdbName, restores the year-month saved at load and ends the
''' application.
''' </summary>
Friend Class frmMon
    Inherits System.Windows.Forms.Form
    '月次更新
    '月次更新も一括で出来るようになった為、施設経理区分をWhile処理する。


    Dim TempCode() As Integer
    '復旧時に利用するバックアップファイル名を記録するグローバル変数
    Private BackUpName As String
    '元に戻す確認時に年月を使うので記録しておく
    Private SaveOperateYear As Integer
    ''' <summary>
    ''' Both saved values are taken in frmMon_Load, before comStart_Click can advance OperateYear
    ''' and OperateMonth, so comUndo_Click can put back the month that was current when the form
    ''' opened.
    ''' </summary>
    Private SaveOperateMonth As Integer

    ''' <summary>
    ''' One unit of work for comStart_Click: the division ID and display name, plus the month to
    ''' close packed as year*100+month. For example, year 2019 and month 12 give 201912.
    ''' </summary>
    Private Structure stGetujiKeiri
        Dim ID As Integer   '経理区分ID
        Dim Name As String  '経理区分名
        ''' <summary>
        ''' Decoded throughout with \ 100 for the year and Mod 100 for the month.
        ''' </summary>
        Dim yyyymm As Integer   '処理年月
    End Structure

    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()
    End Sub

    Private Sub comUndo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comUndo.Click

        Dim DbResult As MsgBoxResult
        Try
            ' Nothing is touched unless the user answers Yes.
            DbResult = MsgBox("復旧するには「財務システム」の再起動が必要です。" & vbCr & "復旧を続けますか？", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo)
            If DbResult = MsgBoxResult.Yes Then

                ' A missing backup file ends the handler before the connection is closed, so the
                ' open database stays usable.
                If System.IO.File.Exists(BackUpName) = False Then
                    MsgBox("復旧ファイルが見つかりませんでした。復旧は出来ません。", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                ' The connection is closed first so the database file is not in use while FileCopy
                ' overwrites it.
                DB.Close()
                'PPコピー
                FileCopy(BackUpName, mdbName)
                'ＤＢ接続
                DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)
                'PPの年月をクラスへ戻す
                OperateYear = SaveOperateYear
                ' Puts back the month saved at load, so the MDI header matches the restored file.
                OperateMonth = SaveOperateMonth
                'MDIのヘッダへ設定
                CType(MainFormName, MDIForm1).lblOperateMonth.Text = " 処理月：" & OperateYear & "年 " & OperateMonth & "月分"
                'PP切り替えの為の一旦終了
                MsgBox("復旧しました。「財務システム」を再起動して下さい。", MsgBoxStyle.Exclamation)
                End  'Formを閉じるのでは不十分だった
            End If


        Catch ex As Exception
            ' On any failure, including a failed copy, the connection is reopened on mdbName and
            ' the progress bar is reset, so the form can still be used.
            MessageBox.Show(Me, "月次更新" & vbCr & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            DB.Close()
            'PPオープン
            DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)


            ProgressBar1.Value = 0
        End Try
    End Sub


    ''' <summary>
    ''' Sets the captions and decides whether undo is offered. It also saves the current processing
    ''' year-month for comUndo_Click.
    ''' </summary>
    Private Sub frmMon_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & " - " & GetKeiriName()
        Me.lblNowCalcu.Text = ""        '更新中．．．は消しておく
        Me.ProgressBar2.Visible = False '最初は隠す
        Me.lblTitle.Text = " ｻｰﾋﾞｽ区分：【 " & GetKeiriName() & " 】月次更新"

        '元に戻す Button活性チェック
        Dim rs As ADODB.Recordset
        ' Counts every row of M_月次締 across all divisions; the count is not filtered by division.
        Dim sql As New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  COUNT(M_月次締.ID) AS IDのｶｳﾝﾄ")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次締")
        rs = New ADODB.Recordset
        rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If Not rs.EOF Then
                ' Undo is enabled only when the table holds more than one row. With no row or a
                ' single row, the button stays disabled.
                If rs.Fields("IDのカウント").Value > 1 Then
                    ' The backup name must be set here so that comUndo_Click can check for and
                    ' copy the file.
                    BildBackUpName()         '復旧用ファイル名作成
                    Me.comUndo.Enabled = True
                Else
                    Me.comUndo.Enabled = False    'Buttonも使用不可
                End If
            End If
        Finally
            rs.Close()
        End Try

        ' PadLeft pads with spaces: the year to 4 characters and the month to 2, so month 3 shows
        ' as " 3".
        LabelKousinMsg.Text = OperateYear.ToString.PadLeft(4) & "年 " & OperateMonth.ToString.PadLeft(2) & "月分を更新します。"

        ' 元に戻す実行時に表示する年月を退避する
        SaveOperateYear = OperateYear
        SaveOperateMonth = OperateMonth

        TargetForm = Me
        TargetForm = Nothing

    End Sub
    ''' <summary>
    ''' Returns a new list that begins with the first entry of DefaultKeiriKubun. Batch-flagged
    ''' divisions' months up to the default month are appended only when no other division has
    ''' already closed past it. An empty input returns an empty list.
    ''' </summary>
    Private Function SetGetujiIkkatuKeiriKubun(ByVal DefaultKeiriKubun As ArrayList) As ArrayList
        Dim NewKeiriKubun As ArrayList
        Dim IsIkkatu As Integer
        Dim sql As System.Text.StringBuilder
        Dim rs As ADODB.Recordset
        Dim KeiriKubun As stGetujiKeiri
        Dim DefaultGetuji As stGetujiKeiri
        Dim SaisinGetuji As Integer
        Dim SaisinDate As Date
        NewKeiriKubun = New ArrayList
        IsIkkatu = 0
        If DefaultKeiriKubun.Count > 0 Then
            DefaultGetuji = DefaultKeiriKubun.Item(0)
            ' DefaultFDom is the first day of the month after the default. For example, 201912
            ' gives 2019/12/1 and then 2020/1/1, so the SQL below compares against 202001.
            Dim DefaultDate As New Date(DefaultGetuji.yyyymm \ 100, DefaultGetuji.yyyymm Mod 100, 1)
            Dim DefaultFDom As Date = DefaultDate.AddMonths(1)
            NewKeiriKubun.Add(DefaultGetuji)

            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  COUNT(事業区分) AS 月次更新数")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_月次締")
            sql.AppendLine("WHERE")
            ' Counts rows of other divisions that already sit at or beyond the month after the
            ' default. Any such row means another division is ahead, and no catch-up entries are
            ' added.
            sql.AppendLine("  (Year * 100 + Month) >= " & DefaultFDom.Year * 100 + DefaultFDom.Month)
            sql.AppendLine("  AND 事業区分 <> " & DefaultGetuji.ID)
            rs = New ADODB.Recordset
            rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockUnspecified)
            Try
                If Not rs.EOF Then
                    ' A null or non-numeric count is treated as 0, so batch entries are still
                    ' added.
                    IsIkkatu = If(IsNumeric(rs.Fields("月次更新数").Value), CType(rs.Fields("月次更新数").Value, Integer), 0)
                End If
            Finally
                rs.Close()
            End Try

            If IsIkkatu = 0 Then
                '一括更新対象の事業区分を取得
                sql = New System.Text.StringBuilder
                sql.AppendLine("SELECT")
                sql.AppendLine("  M_施設経理区分.Code AS 事業区分ID,")
                sql.AppendLine("  M_施設経理区分.区分名 AS 事業区分名,")
                sql.AppendLine("  MAX(M_月次締.Year * 100 + M_月次締.Month) AS 最大月次")
                sql.AppendLine("FROM")
                sql.AppendLine("  M_施設経理区分")
                ' The LEFT JOIN keeps divisions that have no M_月次締 row. Their 最大月次 is null,
                ' becomes 0 below and is skipped.
                sql.AppendLine("  LEFT JOIN M_月次締 ON M_施設経理区分.Code = M_月次締.事業区分")
                sql.AppendLine("WHERE")
                sql.AppendLine("  M_施設経理区分.一括月次更新 = 1")
                sql.AppendLine("  AND M_施設経理区分.Code <> " & DefaultGetuji.ID)
                sql.AppendLine("GROUP BY")
                sql.AppendLine("  M_施設経理区分.Code,")
                sql.AppendLine("  M_施設経理区分.区分名")
                sql.AppendLine("ORDER BY")
                sql.AppendLine("  M_施設経理区分.Code")
                rs = New ADODB.Recordset
                rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockUnspecified)
                Try
                    While Not rs.EOF
                        SaisinGetuji = If(IsNumeric(rs.Fields("最大月次").Value), CType(rs.Fields("最大月次").Value, Integer), 0)
                        If SaisinGetuji > 0 Then
                            SaisinDate = New Date(SaisinGetuji \ 100, SaisinGetuji Mod 100, 1)
                            ' Adds one entry per month from the division's latest recorded month
                            ' through the default month inclusive. For example, latest 201910 and
                            ' default 201912 add 201910, 201911 and 201912. A division whose
                            ' latest month is already later adds nothing.
                            While SaisinDate.Year * 100 + SaisinDate.Month <= DefaultGetuji.yyyymm
                                ' KeiriKubun is a Structure, so ArrayList.Add boxes a copy.
                                ' Reusing the variable for the next month does not alter entries
                                ' already added.
                                KeiriKubun.ID = CType(rs.Fields("事業区分ID").Value, Integer)
                                KeiriKubun.Name = rs.Fields("事業区分名").Value.ToString
                                KeiriKubun.yyyymm = (SaisinDate.Year * 100) + SaisinDate.Month
                                NewKeiriKubun.Add(KeiriKubun)
                                SaisinDate = SaisinDate.AddMonths(1)
                            End While
                        End If
                        rs.MoveNext()
                    End While
                Finally
                    rs.Close()
                End Try
            End If
        End If
        Return NewKeiriKubun
    End Function

    ''' <summary>
    ''' Checks the preconditions, builds the work list, then closes each entry in order. Entry 0 is
    ''' always the current division, and only that entry moves the global OperateYear and
    ''' OperateMonth.
    ''' </summary>
    Private Sub comStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comStart.Click
        '計算を行う

        Dim Work As String = ""
        Dim Cnt As Integer

        Dim SyoriButton As stGetujiKeiri
        Dim DefaultKeiriKubunSyoriButton2 As stGetujiKeiri
        Dim KeiriKubunSyoriButton As New ArrayList
        Dim KubunPos As Integer
        Dim KessanKousin As Boolean

        Dim result As Integer = MsgBox("月次更新を開始します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "月次更新の確認")
        If result = MsgBoxResult.No Then Exit Sub
        Application.DoEvents()
        '2010/08/30 未払一括入力整合性チェック・・・機能追加
        Dim MibaraiIFace As New MibaraiMeisaiCheckClass
        Dim OperateYM As Integer
        ' Packs the processing month as year*100+month, for example 2019 and 3 give 201903. The
        ' value is captured before the loop, so the unpaid checks after the loop still use the
        ' original month.
        OperateYM = (Integer.Parse(OperateYear) * 100) + Integer.Parse(OperateMonth)
        ' Unpaid batch input without generated slips blocks the whole run before anything is
        ' written.
        If MibaraiIFace.IsReWrMeisai(OperateYM) Then
            MessageBox.Show(Me, "未払一括入力で伝票未作成のデータがあるため月次更新できません。" & vbCr & _
                            "未払一括伝票作成処理をしてから月次更新を行ってください。" _
                            , "月次更新", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim IkkatuUpdate = False
        Dim ConfigFileName As String = Data_Folder & "\Zaimu.INI"
        GetiniFile("CoData", "IkkatuMonthUpdate", ConfigFileName, Work)
        Try
            ' Only the value 1 enables batch updating. A missing or non-numeric value fails the
            ' conversion, and the empty Catch leaves IkkatuUpdate False.
            If CType(Work, Integer) = 1 Then
                IkkatuUpdate = True
            End If
        Catch ex As Exception

        End Try

        With DefaultKeiriKubunSyoriButton2
            .ID = BusinessType
            ' Cuts the name at the "(一括月次)" marker, when present, so the title shows the bare
            ' division name.
            KubunPos = BusinessName.IndexOf("(一括月次)")
            If KubunPos < 0 Then
                .Name = BusinessName
            Else
                .Name = BusinessName.Substring(0, KubunPos)
            End If
            .yyyymm = (OperateYear * 100) + OperateMonth
        End With
        ' The current division is added first, so DimCounter 0 in the loop always refers to it.
        KeiriKubunSyoriButton.Add(DefaultKeiriKubunSyoriButton2)

        If IkkatuUpdate Then
            KeiriKubunSyoriButton = SetGetujiIkkatuKeiriKubun(KeiriKubunSyoriButton)
        End If

        ' comStart stays disabled even after an early Exit Sub, because the Finally below
        ' re-enables only comClose.
        comClose.Enabled = False
        comStart.Enabled = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Try

            For DimCounter As Integer = 0 To KeiriKubunSyoriButton.Count - 1
                SyoriButton = KeiriKubunSyoriButton(DimCounter)
                With SyoriButton

                    ' Refresh forces a repaint, because the loop runs on the UI thread and
                    ' messages are not pumped between steps.
                    lblTitle.Text = "ｻｰﾋﾞｽ区分：【" & .Name & "】月次更新"
                    lblTitle.Refresh()
                    LabelKousinMsg.Text = (.yyyymm \ 100).ToString.PadLeft(4) & "年 " & (.yyyymm Mod 100).ToString.PadLeft(2) & "月分を更新しています。"
                    LabelKousinMsg.Refresh()

                    ProgressBar1.Minimum = 0

                    '２．仕訳伝票No、保留伝票がある場合

                    Dim sql As New System.Text.StringBuilder
                    sql.AppendLine("SELECT")
                    sql.AppendLine("  Code")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  M_仕訳伝票")
                    sql.AppendLine("WHERE")
                    sql.AppendLine("  M_仕訳伝票.保留伝票 = False")
                    sql.AppendLine("  AND 本登録 = False")
                    ' Format 'yyyy/m' gives an unpadded month, such as "2019/3", which matches the
                    ' unpadded Mod 100 text built here.
                    sql.AppendLine("  AND Format$([伝票日付],'yyyy/m')='" & (.yyyymm \ 100) & "/" & (.yyyymm Mod 100) & "'")
                    sql.AppendLine("  AND 事業区分 = " & .ID.ToString)
                    Dim rs As ADODB.Recordset
                    rs = New ADODB.Recordset
                    rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                    Try
                        ' Any non-held, unposted slip in the entry's month stops the run. Entries
                        ' already committed in earlier iterations remain committed.
                        If Not rs.EOF Then
                            MessageBox.Show(Me, "処理月の伝票が元帳転記されていません。" & _
                                            "元帳転記・保留伝票にするか、削除してから月次更新を行ってください。" _
                                            , "月次更新", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    Finally
                        rs.Close()
                    End Try
                    sql = New System.Text.StringBuilder
                    sql.AppendLine("SELECT")
                    sql.AppendLine("  Code")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  M_仕訳伝票")
                    sql.AppendLine("WHERE")
                    sql.AppendLine("  本登録 = False")
                    ' Format 'yyyymm' yields a six-digit string that is compared with the packed
                    ' month. Any unposted slip in an earlier month, held or not, also stops the
                    ' run.
                    sql.AppendLine("  AND Format$(伝票日付,'yyyymm') < " & .yyyymm.ToString)
                    sql.AppendLine("  AND 事業区分 = " & .ID.ToString)
                    rs = New ADODB.Recordset
                    rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                    Try
                        If Not rs.EOF Then
                            MessageBox.Show(Me, "処理月以前の伝票が元帳転記されていません。" & vbCrLf & _
                                            "元帳転記するか、削除してから月次更新を行ってください。" _
                                            , "月次更新", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    Finally
                        rs.Close()
                    End Try

                    lblNowCalcu.Text = "更新中．．．"


                    sql = New System.Text.StringBuilder
                    sql.AppendLine("SELECT")
                    sql.AppendLine("  *")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  M_仕訳伝票")
                    sql.AppendLine("WHERE")
                    sql.AppendLine("  M_仕訳伝票.保留伝票 = True")
                    sql.AppendLine("  AND 本登録 = False")
                    sql.AppendLine("  AND Format$([伝票日付],'yyyy/m') = '" & (.yyyymm \ 100) & "/" & (.yyyymm Mod 100) & "'")
                    sql.AppendLine("  AND 事業区分 = " & .ID.ToString)
                    rs = New ADODB.Recordset
                    ' A keyset cursor with pessimistic locking is used because the held slips are
                    ' edited in place below.
                    rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
                    Try
                        If Not rs.EOF Then
                            ' Any answer other than No moves each held slip into the following
                            ' month. No abandons the run without changing these slips.
                            If Not MessageBox.Show(Me, "保留伝票が存在します。保留伝票を翌月に持越しますか？", "月次更新", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                                While Not rs.EOF
                                    ' DateAdd keeps the day but clamps it to the target month's
                                    ' length, so the 31st moves to the 30th when the next month
                                    ' has 30 days.
                                    rs.Fields("伝票日付").Value = DateAdd(DateInterval.Month, 1, rs.Fields("伝票日付").Value)
                                    rs.Update()
                                    rs.MoveNext()
                                End While
                            Else

                                ' Undo is re-enabled before leaving, since earlier entries may
                                ' already have been committed.
                                Me.comUndo.Enabled = True
                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                                Exit Sub
                            End If
                        End If
                    Finally
                        rs.Close()
                    End Try


                    Dim yyyy, mm, Syorityu As Integer
                    Dim tMonth As Integer
                    yyyy = .yyyymm \ 100
                    mm = .yyyymm Mod 100

                    ' The fiscal start date is read into Work. Only its text is used below.
                    Syorityu = GetiniFile("CoData", "FirstDay", Data_Folder & "\Zaimu.INI", Work)
                    Dim FirstDayText As String = Work

                    If IsDate(FirstDayText) Then
                        Dim aa As Date = Date.Parse(FirstDayText)
                        ' The month before the fiscal start is treated as the year-end month. For
                        ' example, a start in April gives tMonth 3.
                        Dim FirstDay As Date = aa.AddMonths(-1)
                        tMonth = FirstDay.Month
                    Else
                        MessageBox.Show(Me, "期首月の取得ができませんでした。期首日付を確認してください。", "月次更新", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.comUndo.Enabled = True
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        Exit Sub
                    End If

                    ' tDate is the first day of the month after the entry. For example, 201912
                    ' gives 2020/1/1, which becomes the new M_月次締 row.
                    Dim tDate As Date = CDate(.yyyymm \ 100 & "/" & .yyyymm Mod 100 & "/1")
                    tDate = tDate.AddMonths(1)

                    ' When the global processing month equals that year-end month, no close is
                    ' done, the form closes, and the annual update is required instead.
                    If OperateMonth = tMonth Then
                        MessageBox.Show(Me, "今月は期末です。年次更新をして期末処理をしてください。", "月次更新", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        Me.Close()
                        Exit Sub
                    End If

                    ' Only the current division advances the global month and the MDI header.
                    ' Catch-up entries for other divisions leave them unchanged.
                    If DimCounter = 0 Then
                        OperateYear = tDate.Year
                        OperateMonth = tDate.Month
                        My.Forms.MDIForm1.lblOperateMonth.Text = " 処理月：" & OperateYear & "年 " & OperateMonth & "月分"
                        My.Forms.MDIForm1.lblOperateMonth.Invalidate()
                    End If

                    '今回から、1事業区分単位のｺﾐｯﾄとする
                    DB.BeginTrans()
                    Try

                        '１．金額を集計して処理年月の残高リストを作成 

                        imgChip.Top = _lblMoniter_1.Top
                        ' Builds the balance list for this division and month, reporting progress
                        ' on ProgressBar1.
                        SetZandaka(.yyyymm \ 100, .yyyymm Mod 100, .ID, ProgressBar1)

                        '現在の月を「処理フラグ(True)」にする
                        sql = New System.Text.StringBuilder
                        sql.AppendLine("SELECT")
                        sql.AppendLine("  *")
                        sql.AppendLine("FROM")
                        sql.AppendLine("  M_月次締")
                        sql.AppendLine("WHERE")
                        sql.AppendLine("  Year = " & yyyy.ToString)
                        sql.AppendLine("  AND Month = " & mm.ToString)
                        sql.AppendLine("  AND 事業区分 = " & .ID.ToString)
                        rs = New ADODB.Recordset
                        rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
                        Try
                            ' If no row exists for this division and month, the field assignment
                            ' raises an error, and the Catch below turns it into a rollback.
                            rs.Fields("処理フラグ").Value = True
                            rs.Fields("処理日").Value = Today
                            rs.Update()
                        Finally
                            rs.Close()
                        End Try

                        '更新月を追加する
                        sql = New System.Text.StringBuilder
                        sql.AppendLine("SELECT")
                        sql.AppendLine("  *")
                        sql.AppendLine("FROM")
                        sql.AppendLine("  M_月次締")
                        rs = New ADODB.Recordset
                        ' The whole table is opened only so that AddNew can append one row.
                        rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
                        Try
                            rs.AddNew()
                            rs.Fields("ID").Value = GetID("M_月次締", "ID")
                            rs.Fields("事業区分").Value = .ID
                            rs.Fields("Year").Value = tDate.Year
                            rs.Fields("Month").Value = tDate.Month
                            ' The new month starts unprocessed. That is what
                            ' SetGetujiIkkatuKeiriKubun later reads as the division's latest
                            ' month.
                            rs.Fields("処理フラグ").Value = False
                            rs.Update()
                        Finally
                            rs.Close()
                        End Try

                        KessanFlag = False

                        ' The year-end month comes from FinalDay.Month, or is 2 when JinendoKousin
                        ' is 1.
                        tMonth = FinalDay.Month
                        If JinendoKousin = 1 Then
                            tMonth = 2
                        End If

                        ' Compares the global month, which entry 0 has already advanced to the
                        ' newly opened month. The flag is therefore set when the month being
                        ' opened is the year-end month.
                        If OperateMonth = tMonth Then
                            sql = New System.Text.StringBuilder
                            sql.AppendLine("SELECT")
                            sql.AppendLine("  *")
                            sql.AppendLine("FROM")
                            sql.AppendLine("  M_施設経理区分")
                            sql.AppendLine("WHERE")
                            sql.AppendLine("  Code = " & .ID.ToString)
                            rs = New ADODB.Recordset
                            rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
                            Try
                                If Not rs.EOF Then
                                    rs.Fields("決算処理中").Value = True
                                    rs.Update()
                                End If
                            Finally
                                rs.Close()
                            End Try

                            KessanFlag = True
                        End If

                        DB.CommitTrans()
                    Catch ex As Exception

                        ' Undoes this entry's balances and month rows, then reconnects so later
                        ' screens have a working connection.
                        DB.RollbackTrans()

                        lblNowCalcu.Text = ""
                        MessageBox.Show(Me, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                        DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)

                        ' yyyy and mm came from entry 0's yyyymm, which equals the original
                        ' OperateYear and OperateMonth, so this puts the header back to the month
                        ' before the failed close.
                        If DimCounter = 0 Then
                            OperateYear = yyyy
                            OperateMonth = mm
                            My.Forms.MDIForm1.lblOperateMonth.Text = " 処理月：" & OperateYear & "年 " & OperateMonth & "月分"
                            My.Forms.MDIForm1.lblOperateMonth.Invalidate()
                        End If
                        Exit Sub

                    End Try

                    If KessanFlag Then
                        '#1年度記録
                        Cnt = OperateYear
                        ' The next-year file is rebuilt when it does not exist yet, or when
                        ' HasUnecessryFile reports True for it.
                        If Not System.IO.File.Exists(TempMdbName) Or HasUnecessryFile(Cnt, DB, TempMdbName, mdbName) = True Then
                            lblNowCalcu.Text = "次年度データを準備しています..."
                            lblNowCalcu.Refresh()

                            Dim MyWork As String

                            ' The user's Templates folder serves as scratch space for the copy
                            ' that CompactDB works on.
                            MyWork = Environment.GetFolderPath(Environment.SpecialFolder.Templates)
                            If Not System.IO.Directory.Exists(MyWork) Then
                                System.IO.Directory.CreateDirectory(MyWork)
                            End If
                            If System.IO.File.Exists(MyWork & "\CompactDB.MDB") Then
                                System.IO.File.Delete(MyWork & "\CompactDB.MDB")
                            End If

                            'コピーしてからモジュールの圧縮関数を呼ぶ
                            System.IO.File.Copy(mdbName, MyWork & "\CompactDB.MDB", True)
                            ' CompactDB returns an empty string on success. Any other text is
                            ' shown and ends the run, and the global DB is not reopened on mdbName
                            ' here.
                            Dim msg As String = ZDBL.ClassMdbUtils.CompactDB(MyWork & "\CompactDB.MDB", DB, TempMdbName, True)
                            If msg <> "" Then
                                MessageBox.Show(Me, msg, "月次更新", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End If

                            '決算処理の退避
                            DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)
                            Try
                                Dim sb As New System.Text.StringBuilder
                                sb.AppendLine("UPDATE")
                                sb.AppendLine("  M_施設経理区分")
                                sb.AppendLine("SET")
                                ' Clears the settlement flag for every division in the next-year
                                ' copy, so the new year does not start in settlement.
                                sb.AppendLine("  決算処理中 = False")
                                DB.Execute(sb.ToString)

                                ProgressBar2.Visible = True

                                ' ProgressBar2 is shown only while InitializNextDB runs, since it
                                ' is the only step here that reports to it.
                                InitializNextDB(Cnt, ProgressBar1, ProgressBar2, lblNowCalcu)

                                ProgressBar2.Visible = False

                                Renewal(ProgressBar1, BusinessType, mdbName, TempMdbName, lblNowCalcu)
                            Finally
                                DB.Close()
                            End Try

                            Try
                                DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)

                                ' Runs on a fresh connection to the next-year file, after
                                ' Renewal's connection has been closed.
                                ReCalculation(ProgressBar1, lblNowCalcu)
                            Finally
                                DB.Close()
                            End Try

                            '一括未払入力の残データを削除する
                            DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)
                            Try
                                Dim sb As New System.Text.StringBuilder
                                ' Empties both unpaid batch tables in the next-year file so that
                                ' no batch input carries into the new year.
                                sb.AppendLine("DELETE FROM")
                                sb.AppendLine("  M_月次一括未払")
                                DB.Execute(sb.ToString)

                                sb = New System.Text.StringBuilder
                                sb.AppendLine("DELETE FROM")
                                sb.AppendLine("  M_月次一括未払入力明細")
                                DB.Execute(sb.ToString)
                            Finally
                                DB.Close()
                            End Try

                            ' Reconnects to the current-year file before the loop goes on.
                            DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)

                            ' MenuButtons(14) is disabled only when the global month equals
                            ' FinalDay.Month itself, without the JinendoKousin adjustment used
                            ' above.
                            If OperateMonth = FinalDay.Month Then MenuButtons(14).Button.Enabled = False

                        End If
                    Else
                        ' Runs only after the last entry. The query counts M_月次締 rows for the
                        ' current month across all divisions.
                        If DimCounter = KeiriKubunSyoriButton.Count - 1 Then
                            KessanKousin = False

                            sql = New System.Text.StringBuilder
                            sql.AppendLine("SELECT")
                            sql.AppendLine("  COUNT(M_月次締.Month) AS Monthのｶｳﾝﾄ")
                            sql.AppendLine("FROM")
                            sql.AppendLine("  M_月次締")
                            sql.AppendLine("WHERE")
                            sql.AppendLine("  Month = " & OperateMonth)
                            ' HAVING returns no row when the count is 1 or less. EOF therefore
                            ' means at most one such row, and KessanKousin becomes True.
                            sql.AppendLine("HAVING")
                            sql.AppendLine("  COUNT(Month) > 1")

                            rs = New ADODB.Recordset
                            rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                            Try
                                If rs.EOF Then
                                    KessanKousin = True
                                Else
                                    KessanKousin = False
                                End If
                            Finally
                                rs.Close()
                            End Try

                        End If

                    End If
                End With

            Next
            ' Runs once after every entry has been closed, using the month captured before the
            ' loop.
            If MibaraiIFace.IsMustIniMeisai(OperateYM) = True Then
                UpdateIniMibaraiData(OperateYM)
            End If
            MessageBox.Show(Me, "月次処理は完了しました。", "月次更新", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Reaching this point means every entry in the list was closed.
            Me.Close()
        Finally
            comClose.Enabled = True
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Marks every unpaid batch row for the given packed month whose 登録区別 is 0 as 1. For example,
    ''' 201903 affects only March 2019 rows.
    ''' </summary>
    Private Sub UpdateIniMibaraiData(ByVal oprtYearMonth As Integer)
        Dim sql As New System.Text.StringBuilder
        sql.AppendLine("UPDATE M_月次一括未払 SET")
        sql.AppendLine("  登録区別 = 1")
        sql.AppendLine("WHERE")
        sql.AppendLine("  登録区別 = 0")
        sql.AppendLine("  And 未払年月 = " & oprtYearMonth)
        DB.Execute(sql.ToString)
    End Sub


    ''' <summary>
    ''' Prepares the UNDO folder under UserFolder and rebuilds BackUpName. It deletes any existing
    ''' file with that name, then closes and reopens the connection on mdbName. Returns False if any
    ''' step throws.
    ''' </summary>
    Private Function BackUpToUndo() As Boolean
        Dim ret As Boolean = True
        Dim aa As String
        ProgressBar1.Maximum = 100
        ProgressBar1.Value = 20
        aa = UserFolder & "\evtarex\UNDO\"
        Try
            'フォルダを用意する
            System.IO.Directory.CreateDirectory(aa)
            'MDBファイル名
            BildBackUpName()
            '既にバックアップファイルが存在するならば削除する
            If System.IO.File.Exists(BackUpName) Then
                ' Rebuilding the path from its directory and file name gives the same path as
                ' BackUpName.
                System.IO.File.Delete(System.IO.Path.GetDirectoryName(BackUpName) & "\" & System.IO.Path.GetFileName(BackUpName))
            End If

            ' Closing and reopening leaves DB connected to mdbName on success.
            DB.Close()
            ProgressBar1.Value = 100
            'ＤＢ接続
            DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)
            ProgressBar1.Value = 0

        Catch ex As Exception
            MessageBox.Show(Me, "月次更新" & vbCr & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Reconnects even after a failure, so callers keep an open connection whatever the
            ' result.
            DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)
            ret = False
            ProgressBar1.Value = 0

        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Builds BackUpName by inserting "_BK" before the first dot of mdbName's file name, in the
    ''' UNDO folder of the application directory. For example, "Data.mdb" becomes "Data_BK.mdb", and
    ''' "a.b.mdb" becomes "a_BK.b.mdb".
    ''' </summary>
    Private Sub BildBackUpName()
        Dim aa As String

        Dim Chr As Short
        Dim Ins As String
        Dim Def As String

        'フォルダを用意する
        aa = My.Application.Info.DirectoryPath & "\UNDO"
        'MDBファイル名
        BackUpName = System.IO.Path.GetFileName(mdbName)
        ' A file name with no dot gives 0 here. Left is then called with -1 and raises an
        ' ArgumentException.
        Chr = InStr(BackUpName, ".")      '「.」の位置を得る
        Ins = Microsoft.VisualBasic.Left(BackUpName, Chr - 1)   '「.」の前の部分を得たよ
        Def = Microsoft.VisualBasic.Right(BackUpName, Len(BackUpName) - Chr)  '「.」の後の部分の抜き出すよ

        BackUpName = aa & "\" & Ins & "_BK." & Def

    End Sub

    Private Sub frmMon_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub
End Class
