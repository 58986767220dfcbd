' Loads the company and facility settings from Zaimu.INI into the form's controls. It also
' rebuilds the M_自動仕訳 table from an AutoDen text file, and when the form closes it can flag
' accounting divisions in M_施設経理区分 before calling CreateNextYearData. Load must fill the division
' combo before ViewINIFile runs, because ViewINIFile reads that combo. Load then takes a snapshot
' of the control values into InitControlData, and FormClosing compares against that snapshot to
' detect edits. On the next-year path, CheckKessan finds the divisions, SetKessan flags them
' inside one transaction, and CreateNextYearData runs only if the flagging succeeded.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Text
Partial Friend Class frmEnt_CoData
    Inherits System.Windows.Forms.Form

    '決算処理中処理
    Private Function SetKessan(ByVal kessanKeiri As ArrayList) As Boolean
        ' The result starts True and only the Catch sets it to False, so False means an exception
        ' occurred. An empty list commits an empty transaction and returns True.
        SetKessan = True
        ' The transaction is opened before the loop, so the updates for all divisions commit
        ' together or roll back together. A failure on the third division leaves the first two
        ' unflagged as well.
        DB.BeginTrans()
        Try
            Dim Sql As New StringBuilder
            Dim RecordCount As Long
            Dim k As stKessanKeiri
            Sql.AppendLine("UPDATE M_施設経理区分 SET")
            Sql.AppendLine("  決算処理中 = TRUE")
            Sql.AppendLine("WHERE")
            Sql.AppendLine("  Code = @経理区分")
            ' One command and one parameter are reused for every division; only the parameter
            ' value changes on each pass.
            Dim cm As New Command
            cm.ActiveConnection = DB
            cm.CommandText = Sql.ToString
            cm.Parameters.Append(cm.CreateParameter("@経理区分", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput))
            For Each k In kessanKeiri
                ' With Option Strict Off each list element is cast to stKessanKeiri implicitly.
                ' Any other element type throws and rolls back the whole batch.
                cm.Parameters("@経理区分").Value = k.KeiriID
                ' RecordCount receives the number of affected rows but is never checked, so a
                ' KeiriID with no matching Code silently updates nothing.
                cm.Execute(RecordCount)
            Next
            DB.CommitTrans()
        Catch ex As Exception
            DB.RollbackTrans()
            ' Returning False makes FormClosing cancel the close and skip CreateNextYearData.
            MessageBox.Show(Me, "決算処理中の作成に失敗しました。" & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            SetKessan = False
        End Try
    End Function
    '決算処理中チェック
    Private Function CheckKessan() As ArrayList
        ' Returns one stKessanKeiri per matching M_月次締 row, in 事業区分 order. The list is empty when
        ' no row matches.
        Dim Ret As New ArrayList

        Dim Sql As New StringBuilder
        Sql.AppendLine("SELECT")
        Sql.AppendLine("  M_月次締.事業区分,")
        Sql.AppendLine("  M_月次締.Year,")
        Sql.AppendLine("  M_月次締.Month,")
        Sql.AppendLine("  M_施設経理区分.区分名")
        Sql.AppendLine("FROM")
        Sql.AppendLine("  M_月次締")
        Sql.AppendLine("  LEFT JOIN M_施設経理区分 ON M_月次締.事業区分 = M_施設経理区分.Code")
        Sql.AppendLine("WHERE")
        ' The year comes from FinalDay and the month is fixed at 2. For example, a FinalDay of
        ' 2025-03-31 selects the rows with Year = 2025 and Month = 2.
        Sql.AppendLine("  M_月次締.Year = " & FinalDay.Year.ToString)
        Sql.AppendLine("  AND M_月次締.Month = 2")
        ' Only rows whose 決算処理中 column is False are returned.
        Sql.AppendLine("  AND 決算処理中 = False")
        Sql.AppendLine("ORDER BY")
        Sql.AppendLine("  M_月次締.事業区分")
        Dim rs As New Recordset
        rs.Open(Sql.ToString, DB)
        Try
            Do Until rs.EOF
                Dim k As New stKessanKeiri()
                k.KeiriID = CInt(rs("事業区分").Value)
                ' Because of the LEFT JOIN, 区分名 can be null when no M_施設経理区分 row matches. ToString
                ' then yields an empty name.
                k.KeiriName = rs("区分名").Value.ToString
                Ret.Add(k)
                rs.MoveNext()
            Loop
        Finally
            ' Finally closes the recordset even when CInt throws on a non-numeric 事業区分 value.
            rs.Close()
        End Try
        Return Ret
    End Function
    '--------------------------------------------------------------------------------
    '    機能      : INIファイルの内容を表示する
    '    返り値    : なし
    '    機能説明  : INIファイルの内容を表示する
    '--------------------------------------------------------------------------------
    Private Sub ViewINIFile()
        ' The same Data variable receives every GetiniFile lookup and is read straight after each
        ' call.
        Dim Data As String
        Dim Ini_Path As String
        Dim Ret As Short
        Data = ""
        Ini_Path = Data_Folder & "\Zaimu.INI"

        Dim buf As String = ""
        ' With more than one accounting set, the first five keys are read from the section
        ' "CoData" plus KaikeiNo; for example, KaikeiNo 2 reads section "CoData2". With a single
        ' set they come from plain "CoData".
        If KaikeiCount > 1 Then buf = CStr(KaikeiNo)
        Ret = GetiniFile("CoData" & buf, "HojinName", Ini_Path, Data)
        txtHojinName.Text = Data
        Ret = GetiniFile("CoData" & buf, "ShisetuID", Ini_Path, Data)
        txtShisetuID.Text = Data
        Ret = GetiniFile("CoData" & buf, "ShisetuName", Ini_Path, Data)
        txtShisetuName.Text = Data
        Ret = GetiniFile("CoData" & buf, "Furigana", Ini_Path, Data)
        txtFurigana.Text = Data
        Ret = GetiniFile("CoData" & buf, "TansyukuName", Ini_Path, Data)
        txtHojinShortName.Text = Data

        ' The address, phone and representative keys always come from the shared "CoData" section,
        ' whatever the value of KaikeiNo.
        Ret = GetiniFile("CoData", "PostNumber", Ini_Path, Data)
        txtPostNumber.Text = Data
        Ret = GetiniFile("CoData", "CityName", Ini_Path, Data)
        txtCityName.Text = Data
        Ret = GetiniFile("CoData", "Add1", Ini_Path, Data)
        txtAdd1.Text = Data
        Ret = GetiniFile("CoData", "Add2", Ini_Path, Data)
        txtAdd2.Text = Data
        Ret = GetiniFile("CoData", "Tel", Ini_Path, Data)
        txtTel.Text = Data
        Ret = GetiniFile("CoData", "Fax", Ini_Path, Data)
        txtFax.Text = Data

        Ret = GetiniFile("CoData", "DaihyoPost", Ini_Path, Data)
        txtDaihyoPost.Text = Data
        Ret = GetiniFile("CoData", "DaihyoName", Ini_Path, Data)
        txtDaihyoName.Text = Data
        Ret = GetiniFile("CoData", "DaihyoFurigana", Ini_Path, Data)
        txtDaihyoFurigana.Text = Data

        Ret = GetiniFile("CoData", "FirstDay", Ini_Path, Data)
        Try
            ' DateTime.Parse uses the current culture, and only the month and day are kept. For
            ' example, "2024/04/01" gives 4 and 1. An empty or unparsable value drops to the
            ' Catch.
            Dim wk As Date = DateTime.Parse(Data)
            udFirstDayM.Value = CDec(wk.Month.ToString)
            udFirstDayD.Value = CDec(wk.Day.ToString)

            lblFirstDayM.Text = wk.Month.ToString
            lblFirstDayD.Text = wk.Day.ToString
        Catch
            ' The fallback start date is April 1.
            udFirstDayM.Value = 4
            udFirstDayD.Value = 1
            lblFirstDayM.Text = CStr(4)
            lblFirstDayD.Text = CStr(1)
        End Try

        Ret = GetiniFile("CoData", "FinalDay", Ini_Path, Data)
        Try
            Dim wk As Date = DateTime.Parse(Data)
            udFinalDayM.Value = CDec(wk.Month.ToString)
            udFinalDayD.Value = CDec(wk.Day.ToString)
            lblFinalDayM.Text = wk.Month.ToString
            lblFinalDayD.Text = wk.Day.ToString
        Catch
            ' The fallback final date is March 31.
            udFinalDayM.Value = 3
            udFinalDayD.Value = 31
            lblFinalDayM.Text = CStr(3)
            lblFinalDayD.Text = CStr(31)
        End Try

        Ret = GetiniFile("CoData", "YearCount", Ini_Path, Data)
        ' YearCount is applied only when it is numeric; otherwise the control keeps its existing
        ' value.
        If IsNumeric(Data) Then udYearCount.Value = CDec(Data)

        Ret = GetiniFile("CoData", "YosanInput", Ini_Path, Data)
        ' Only the exact text "0" selects optSen. Any other value, including an empty or missing
        ' key, selects optYen.
        If Data = "0" Then
            optSen.Checked = True
        Else
            optYen.Checked = True
        End If

        ' For a ReportYear other than 0 or 1, neither option is set here.
        If ReportYear = 0 Then
            _optReportYear_0.Checked = True
        ElseIf ReportYear = 1 Then
            _optReportYear_1.Checked = True
        End If
        ' Only tax code 1 enables chkKazeiKubun. For every code, Checked is then assigned from
        ' KazeiKubunUser after this Select, so that value decides the final tick.
        Select Case SelectedTaxCode
            Case 0
                optTax_0.Checked = True
                chkKazeiKubun.Enabled = False
                chkKazeiKubun.Checked = False
            Case 1
                optTax_1.Checked = True
                chkKazeiKubun.Enabled = True
            Case 2
                optTax_2.Checked = True
                chkKazeiKubun.Enabled = False
                chkKazeiKubun.Checked = False
        End Select
        chkKazeiKubun.Checked = KazeiKubunUser

        ' The combo count depends on GetMibaraiKeiriKubun having run first. With no divisions,
        ' both options and the combo are disabled and optUserOff is forced on.
        If cmbSumKeiriKubun.Items.Count > 0 Then
            '未払計上経理区分有り
            optUserOff.Enabled = True
            optUserOn.Enabled = True
            cmbSumKeiriKubun.Enabled = True

            Ret = GetiniFile("CoData", "UseMibarai", Ini_Path, Data)
            Try
                ' CInt throws on an empty or non-numeric value, which the Catch turns into
                ' optUserOff. Any nonzero number selects optUserOn.
                If CInt(Data) = 0 Then
                    optUserOff.Checked = True
                Else
                    optUserOn.Checked = True
                End If
            Catch
                optUserOff.Checked = True
            End Try

            Ret = GetiniFile("CoData", "MibaraiKubun", Ini_Path, Data)
            ' The index is reset to -1 so that a stored code missing from the list, or one that
            ' cannot be parsed, leaves nothing selected. Otherwise the first item whose
            ' ComboItem.Data equals the stored code is selected.
            cmbSumKeiriKubun.SelectedIndex = -1
            Try
                Dim MibaraiKubun As Integer = CInt(Data)
                For i As Integer = 0 To cmbSumKeiriKubun.Items.Count - 1
                    If MibaraiKubun = CType(cmbSumKeiriKubun.Items(i), ComboItem).Data Then
                        cmbSumKeiriKubun.SelectedIndex = i
                        Exit For
                    End If
                Next
            Catch
            End Try
        Else
            '未払計上経理区分無し
            optUserOff.Checked = True
            optUserOff.Enabled = False
            optUserOn.Enabled = False
            cmbSumKeiriKubun.Enabled = False
        End If

        ' The input-type options are enabled only when AutoDenpyo is True. Load disables them
        ' again afterwards for users whose UserType is not 9.
        If AutoDenpyo = False Then
            chkAutoDenpyo.CheckState = System.Windows.Forms.CheckState.Unchecked
            _optInputType_0.Enabled = False
            _optInputType_1.Enabled = False
        Else
            chkAutoDenpyo.CheckState = System.Windows.Forms.CheckState.Checked
            _optInputType_0.Enabled = True
            _optInputType_1.Enabled = True
        End If
        If InpDenType = 0 Then
            _optInputType_0.Checked = True
        ElseIf InpDenType = 1 Then
            _optInputType_1.Checked = True
        End If

        If BankCommitType = 0 Then
            _optBankCommitUse_0.Checked = True
        ElseIf BankCommitType = 1 Then
            _optBankCommitUse_1.Checked = True
        End If

        'データのある場所
        Ret = GetiniFile("CoData", "CSV_PATH", Ini_Path, Data)
        txtCSVDataPath.Text = Data

        Ret = GetiniFile("CoData", "JinendoKousin", Ini_Path, Data)
        Try
            ' A value of 1 selects optJinendo2. A value of 0, any other number, or an unparsable
            ' value selects optJinendo3. Having optJinendo2 checked is what makes FormClosing
            ' consider the next-year path.
            If CInt(Data) = 0 Then
                optJinendo3.Checked = True
            ElseIf CInt(Data) = 1 Then
                optJinendo2.Checked = True
            Else
                optJinendo3.Checked = True
            End If
        Catch ex As Exception
            optJinendo3.Checked = True
        End Try

        Ret = GetiniFile("CoData", "IkkatuMonthUpdate", Ini_Path, Data)
        Try
            If CInt(Data) = 0 Then
                optMonthUpdateOff.Checked = True
                ' BeforeGetujiIkkatu records the loaded setting as 0 or 1. When parsing fails, it
                ' is left unchanged while optMonthUpdateOff is checked.
                BeforeGetujiIkkatu = 0
            Else
                optMonthUpdateOn.Checked = True
                BeforeGetujiIkkatu = 1
            End If
        Catch
            optMonthUpdateOff.Checked = True
        End Try
    End Sub

    '--------------------------------------------------------------------------------
    '    機能      : CSVデータのある場所ボタンを押した時の処理
    '    返り値    : なし
    '    機能説明  : CSVデータのある場所ボタンを押した時の処理
    '--------------------------------------------------------------------------------
    Private Sub comSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comSearch.Click
        Dim Data As String
        Dim Ini_Path As String
        Data = ""

        Ini_Path = Data_Folder & "\Zaimu.INI"

        ' The starting folder is the directory that comUpDate_Click saves under
        ' INI_SEC_FOLDER/INI_KEY_AUTODEN. A folder that no longer exists becomes an empty string,
        ' so the dialog falls back to its default location.
        Call GetiniFile(INI_SEC_FOLDER, INI_KEY_AUTODEN, Ini_Path, Data)
        Dim init_folder As String
        init_folder = Data
        If System.IO.Directory.Exists(init_folder) = False Then init_folder = ""


        ' The filter allows only files named AutoDen with any extension. Cancelling the dialog
        ' leaves the current path untouched.
        OpenFileDialog1.FileName = "AutoDen.*"
        OpenFileDialog1.DefaultExt = "*"
        OpenFileDialog1.Filter = "データファイル (AutoDen.*)|AutoDen.*"
        OpenFileDialog1.InitialDirectory = init_folder
        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtCSVDataPath.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Replaces the entire contents of M_自動仕訳 with the rows of AutoDen.txt, read from the folder of
    ''' the chosen file through the text ODBC driver.
    ''' </summary>
    Private Sub comUpDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comUpdate.Click
        Dim Ini_Path As String
        Dim Data As String

        ' A path that is blank or only whitespace is rejected before any database work begins.
        If Trim(txtCSVDataPath.Text) = "" Then
            MsgBox("データファイルの場所を指定してください。", MsgBoxStyle.Critical, Me.Text)
            txtCSVDataPath.Focus()
            Exit Sub
        End If

        ' Only the chosen file itself is checked here, but the import always reads AutoDen.txt in
        ' that file's folder.
        If System.IO.File.Exists(txtCSVDataPath.Text) Then

            Dim TxtTblCon As ADODB.Connection = Nothing
            Dim AutoDenFolder As String
            Dim TxtTblRec As ADODB.Recordset = Nothing
            Dim AutoDen As ADODB.Recordset
            Dim Sql As StringBuilder

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' The DELETE and the inserts share one transaction, so a rollback in the Catch
            ' restores the previous rows.
            DB.BeginTrans()

            Sql = New StringBuilder()
            Sql.AppendLine("DELETE * FROM M_自動仕訳")
            DB.Execute(Sql.ToString)

            AutoDenFolder = System.IO.Path.GetDirectoryName(txtCSVDataPath.Text)
            Try

                Sql = New StringBuilder()
                Sql.AppendLine("SELECT")
                Sql.AppendLine("  *")
                Sql.AppendLine("FROM")
                Sql.AppendLine("  M_自動仕訳")
                TxtTblRec = New Recordset
                ' A keyset cursor with pessimistic locking is opened on the now-empty table so
                ' that AddNew and Update can insert rows.
                TxtTblRec.Open(Sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

                If System.IO.File.Exists(AutoDenFolder & "\AutoDen.txt") = False Then
                    ' If no AutoDen.txt exists, AutoDen.dat is renamed to it. For example,
                    ' choosing C:\x\AutoDen.dat leaves C:\x\AutoDen.txt, and the .dat name is gone
                    ' afterwards.
                    Rename(AutoDenFolder & "\AutoDen.dat", AutoDenFolder & "\AutoDen.txt")
                End If

                TxtTblCon = New Connection
                ' The text driver treats the folder as the database and each file in it as a
                ' table, which is why the query names [AutoDen.txt].
                TxtTblCon.Open("Driver={Microsoft Text Driver (*.txt; *.csv)};DBQ=" & AutoDenFolder & ";Extensions=csv;")

                Sql = New StringBuilder()
                Sql.AppendLine("SELECT")
                Sql.AppendLine("  *")
                Sql.AppendLine("FROM")
                Sql.AppendLine("  [AutoDen.txt]")
                AutoDen = New Recordset
                AutoDen.Open(Sql.ToString, TxtTblCon, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                Try
                    ' Columns are copied by name, so the file must supply Code, Type, Row, the
                    ' four 固定コード columns and Memo. A missing column throws and rolls back the
                    ' whole import.
                    If AutoDen.EOF = False Then
                        Do Until AutoDen.EOF
                            TxtTblRec.AddNew()
                            TxtTblRec("Code").Value = AutoDen("Code").Value
                            TxtTblRec("Type").Value = AutoDen("Type").Value
                            TxtTblRec("Row").Value = AutoDen("Row").Value
                            TxtTblRec("IN固定コード_L").Value = AutoDen("IN固定コード_L").Value
                            TxtTblRec("IN固定コード_R").Value = AutoDen("IN固定コード_R").Value
                            TxtTblRec("OUT固定コード_L").Value = AutoDen("OUT固定コード_L").Value
                            TxtTblRec("OUT固定コード_R").Value = AutoDen("OUT固定コード_R").Value
                            TxtTblRec("Memo").Value = AutoDen("Memo").Value
                            TxtTblRec.Update()
                            AutoDen.MoveNext()
                        Loop
                    End If
                Finally
                    ' All three objects are closed before the commit. The Catch checks State
                    ' before closing them, so it never closes one twice.
                    AutoDen.Close()
                    TxtTblRec.Close()
                    TxtTblCon.Close()
                End Try
                DB.CommitTrans()

                'メニューの年月の表示を更新
                Dim LastWriteTime As Date = IO.File.GetLastWriteTime(AutoDenFolder & "\AutoDen.txt")
                Dim onTextYY, onTextMM As Integer
                If SetAutoDenDate(LastWriteTime) Then
                    LabelAutoDenDate.Text = ""
                    If GetAutoDenDate(onTextYY, onTextMM) = -1 Then
                        Me.ViewAutoDendate(onTextYY, onTextMM)
                    End If
                End If

                'INIファイルのデータのある場所を更新
                Ini_Path = Data_Folder & "\Zaimu.INI"
                ' The folder is saved rather than the file, which matches how comSearch_Click uses
                ' it as the starting directory.
                Data = System.IO.Path.GetDirectoryName(txtCSVDataPath.Text)
                Call PutiniFile(INI_SEC_FOLDER, INI_KEY_AUTODEN, Ini_Path, Data)

                MsgBox("自動仕分科目の更新が完了しました!", MsgBoxStyle.Information, Me.Text)

                Cursor.Current = System.Windows.Forms.Cursors.Default
            Catch ex As Exception
                If TxtTblRec IsNot Nothing AndAlso TxtTblRec.State <> ObjectStateEnum.adStateClosed Then TxtTblRec.Close()
                If TxtTblCon IsNot Nothing AndAlso TxtTblCon.State <> ObjectStateEnum.adStateClosed Then TxtTblCon.Close()
                ' The rollback undoes the DELETE, so the old automatic-journal rows remain.
                DB.RollbackTrans()
                MessageBox.Show(Me, "自動仕訳更新に失敗しました。", _
                                    "自動仕訳", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            MsgBox("データファイルが見つかりませんでした。", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If
    End Sub

    '--------------------------------------------------------------------------------
    '    機能      : フォーム初期処理
    '    返り値    : なし
    '    機能説明  : 設定内容の表示
    '--------------------------------------------------------------------------------
    Private Sub frmEnt_CoData_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' ViewINIFile later overwrites this text with the stored CSV_PATH value.
        txtCSVDataPath.Text = ""
        ButtonMonthUpdate.Enabled = False

        ' The combo must be filled before ViewINIFile runs, because ViewINIFile enables controls
        ' based on its item count and selects the stored MibaraiKubun.
        Call GetMibaraiKeiriKubun()
        Call ViewINIFile()

        SSTab1.SelectedIndex = 0

        ' Only UserType 9 keeps the auto-journal controls enabled; this runs after ViewINIFile, so
        ' it overrides what ViewINIFile enabled.
        If UserType <> 9 Then
            chkAutoDenpyo.Enabled = False
            _optInputType_0.Enabled = False
            _optInputType_1.Enabled = False
        End If

        EditFlag = False

        ' The snapshot is taken last so that values set during loading do not count as edits when
        ' FormClosing compares.
        InitControlData = GetControlData(Me, Nothing)
    End Sub
    ''' <summary>
    ''' Fills the combo with every M_施設経理区分 row in Code order. Each item shows 印刷タイトル as its text
    ''' and keeps Code as its Data.
    ''' </summary>
    Private Sub GetMibaraiKeiriKubun()
        Dim Sql As New StringBuilder
        Dim rs As New Recordset
        cmbSumKeiriKubun.BeginUpdate()
        cmbSumKeiriKubun.Items.Clear()
        Sql.AppendLine("SELECT")
        Sql.AppendLine("  Code,")
        Sql.AppendLine("  印刷タイトル")
        Sql.AppendLine("FROM")
        Sql.AppendLine("  M_施設経理区分")
        Sql.AppendLine("ORDER BY")
        Sql.AppendLine("  Code")
        rs.Open(Sql.ToString, DB)
        Try
            Do Until rs.EOF
                cmbSumKeiriKubun.Items.Add(New ComboItem(rs("印刷タイトル").Value.ToString, CInt(rs("Code").Value), ""))
                rs.MoveNext()
            Loop
        Finally
            rs.Close()
        End Try
        cmbSumKeiriKubun.EndUpdate()
    End Sub

    Private Sub frmEnt_CoData_FormClosing(ByVal eventSender As System.Object, _
                                            ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                            Handles Me.FormClosing

        ' Any difference from the load-time snapshot triggers a prompt; answering No cancels the
        ' close.
        If InitControlData <> GetControlData(Me, Nothing) Then
            If MessageBox.Show(Me, "データは変更されています。" & vbCrLf & "変更されたデータは元に戻ります。よろしいですか？", _
                                Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                                = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' The next-year path runs only when the close happens while comAddNew is the active
        ' control and optJinendo2 is checked. Any other close skips it.
        If Me.ActiveControl Is comAddNew AndAlso optJinendo2.Checked Then
            '次年度作成は２月にセットされた場合
            Dim kessanKeiri As ArrayList = CheckKessan()
            ' An empty list lets the close proceed without creating any next-year data.
            If kessanKeiri.Count > 0 Then
                '２月処理になっているサービス区分がある場合
                Dim msg As String = "次年度作成は『２月』に設定されました。" & vbCrLf & _
                                    "２月処理になっているサービス区分があるため" & _
                                    "次年度データを作成します。" & vbCr & _
                                    "よろしいですか？"
                If MessageBox.Show(Me, msg, Me.Text, MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) _
                                   = System.Windows.Forms.DialogResult.Yes Then
                    ' DoEvents lets the dismissed dialog repaint before the database work starts.
                    Application.DoEvents()
                    ' If flagging fails, the close is cancelled. If it succeeds,
                    ' CreateNextYearData runs and the close continues.
                    If SetKessan(kessanKeiri) Then
                        Call CreateNextYearData()
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                Else
                    'キャンセルされた場合
                    Application.DoEvents()
                    msg = "次年度データ作成はキャンセルされました。" & vbCrLf & _
                            "次年度データ作成を『３月』に戻してください。"
                    MessageBox.Show(Me, msg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Declining keeps the form open so the user can change the setting.
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub txtAdd1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAdd1.TextChanged
        ' EditFlag is reset to False in Load, but the unsaved-change prompt in FormClosing relies
        ' on InitControlData instead.
        EditFlag = True
    End Sub

    Private Sub txtAdd2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAdd2.TextChanged
        EditFlag = True
    End Sub

    Private Sub txtCityName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCityName.TextChanged
        EditFlag = True
    End Sub

    Private Sub txtDaihyoFurigana_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDaihyoFurigana.TextChanged
        EditFlag = True
    End Sub

    Private Sub txtDaihyoName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDaihyoName.TextChanged
        EditFlag = True
    End Sub

    Private Sub txtDaihyoPost_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDaihyoPost.TextChanged
        EditFlag = True
    End Sub

    Private Sub txtFax_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFax.TextChanged
        EditFlag = True
    End Sub

    Private Sub txtFinalDayD_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        EditFlag = True
    End Sub

    Private Sub txtFinalDayD_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' A non-numeric day, or one outside 1 to 31, is replaced with an empty value. There is no
        ' per-month limit, so 31 passes for any month.
        With udFinalDayD
            If IsNumeric(.Value) Then
                If CDbl(.Value) < 1 Or CDbl(.Value) > 31 Then
                    .Value = ""
                End If
            Else
                .Value = ""
            End If
        End With
    End Sub

    Private Sub txtFinalDayM_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        EditFlag = True
    End Sub

    Private Sub txtFinalDayM_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' A non-numeric month, or one outside 1 to 12, is replaced with an empty value.
        With udFinalDayM
            If IsNumeric(.Value) Then
                If CDbl(.Value) < 1 Or CDbl(.Value) > 12 Then
                    .Value = ""
                End If
            Else
                .Value = ""
            End If
        End With
    End Sub

    Private Sub txtFirstDayD_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        EditFlag = True
    End Sub

    Private Sub txtFirstDayD_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The first-day check uses the same 1 to 31 range as the final day.
        With udFirstDayD
            If IsNumeric(.Value) Then
                If CDbl(.Value) < 1 Or CDbl(.Value) > 31 Then
                    .Value = ""
                End If
            Else
                .Value = ""
            End If
        End With
    End Sub

    Private Sub txtFirstDayM_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        EditFlag = True
    End Sub

    Private Sub txtFirstDayM_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The first-month check uses the same 1 to 12 range as the final month.
        With udFirstDayM
            If IsNumeric(.Value) Then
                If CDbl(.Value) < 1 Or CDbl(.Value) > 12 Then
                    .Value = ""
                End If
            Else
                .Value = ""
            End If
        End With
    End Sub

    Private Sub txtFurigana_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFurigana.TextChanged
        EditFlag = True
    End Sub

    Private Sub txtHojinName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtHojinName.TextChanged
        EditFlag = True
    End Sub

    Private Sub txtPostNumber_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPostNumber.TextChanged
        EditFlag = True
    End Sub

End Class
