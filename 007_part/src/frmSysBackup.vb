' Backs up the accounting data files into one AZ2 archive and restores them from one, with the
' direction fixed at load by the menu parameter. A backup gathers paths with GetBackupFiles and
' hands them to ClassZip. A restore unpacks to the temp folder, asks CheckShisetuName to compare
' facility names, opens each unpacked database (running DB_Update on the main one) and only then
' copies every file into the restore folder. Both paths close the shared DB and DB_Bank
' connections while they work and reopen only those that were open, and ExecuteEnabled with
' Executing keeps the form from closing meanwhile.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.IO
Imports System.Text
Imports ZUTL

Partial Friend Class frmSysBackup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values match the integer that frmSysBackup_Load reads from MenuButton.Parameter: 0 gives a
    ''' backup, 1 a restore.
    ''' </summary>
    Enum enumMode
        BACKUP = 0
        RESTORE = 1
    End Enum

    ''' <summary>
    ''' Set once in frmSysBackup_Load; comBackup_Click and comBackupPathSet_Click branch on it, and
    ''' any value other than the two members makes the run button do nothing after the shared
    ''' checks.
    ''' </summary>
    Dim Mode As enumMode
    Const ZaimuBackup_Ext As String = "AZ2" '財務の場合の拡張子
    Const BackupFolder As String = "evtarex\TempBackup"      'BackUp作成時に一旦データをコピーするフォルダー

    ''' <summary>
    ''' Returns full paths to pack, with Zaimu.INI first when it exists beside mdbName. An empty
    ''' list comes back when the folder of mdbName is missing, and comBackup_Click then skips
    ''' zipping without a message.
    ''' </summary>
    Private Function GetBackupFiles() As ArrayList
        Dim FolderName As String
        Dim BaseFileName As String
        Dim FileList As New ArrayList

        FolderName = Path.GetDirectoryName(mdbName)
        BaseFileName = Path.GetFileNameWithoutExtension(mdbName)

        If Directory.Exists(FolderName) = True Then
            Dim IniFileName As String = FolderName & "\Zaimu.INI"

            If File.Exists(IniFileName) = True Then
                FileList.Add(IniFileName)
            End If

            ' "Current" packs only the open database, the bank master and, if present,
            ' DB_NEXT_KAIKEI.MDB; the other choice widens the database set by file-name prefix.
            If RadioButtonNow.Checked = True Then
                'カレントのみ
                FileList.Add(mdbName)               '使用ファイル
                ' The bank master path is added without an existence check, unlike the other
                ' optional files.
                FileList.Add(BankMasterPath & "\銀行マスタ.mdb")
                Dim FileName As String = FolderName & "\" & "DB_NEXT_KAIKEI.MDB"
                If File.Exists(FileName) = True Then FileList.Add(FileName) '会計連携DB

            Else
                'すべて
                Dim files() As String = Directory.GetFiles(FolderName, BaseFileName & "*", SearchOption.TopDirectoryOnly).Where(Function(x) x.EndsWith(".mdb", StringComparison.OrdinalIgnoreCase)).ToArray()
                Dim f As String
                ' Matches every .mdb in the top folder whose name starts with the current base
                ' name; for base "Kaikei" this takes Kaikei.mdb and Kaikei2023.mdb but not
                ' TempKaikei.mdb, which the next step adds on its own.
                For Each f In files
                    If StrConv(f, VbStrConv.Uppercase) <> StrConv(IniFileName, VbStrConv.Uppercase) Then FileList.Add(f)
                Next f

                Dim FileName As String = FolderName & "\Temp" & BaseFileName & ".mdb"
                If File.Exists(FileName) = True Then FileList.Add(FolderName & "\" & "Temp" & BaseFileName & ".mdb")

                FileList.Add(BankMasterPath & "\銀行マスタ.mdb")
                FileName = FolderName & "\" & "DB_NEXT_KAIKEI.MDB"
                If File.Exists(FileName) = True Then FileList.Add(FileName)     '会計連携DB
            End If
        End If

        Return FileList
    End Function

    ''' <summary>
    ''' Copies each listed file into userFolder under its upper-cased name, replacing any file
    ''' there, and rewrites each list entry in place to the new path. It returns True only when the
    ''' loop ends; any exception is caught and yields False, leaving entries before the failing one
    ''' already rewritten.
    ''' </summary>
    Private Function CopyAndCompress(ByRef fileList As ArrayList, ByVal userFolder As String) As Boolean
        Dim bRetCode As Boolean = False
        Dim BackupFileName As String

        Try
            If Directory.Exists(userFolder) = False Then
                Directory.CreateDirectory(userFolder)
            End If

            Dim i As Integer
            For i = 0 To fileList.Count - 1
                ' Two sources whose names differ only by case map to the same target here, so the
                ' later copy replaces the earlier.
                BackupFileName = StrConv(Path.GetFileName(fileList.Item(i)), VbStrConv.Uppercase)

                If File.Exists(userFolder & "\" & BackupFileName) = True Then
                    File.Delete(userFolder & "\" & BackupFileName)
                End If

                FileCopy(fileList.Item(i), userFolder & "\" & BackupFileName)
                fileList.Item(i) = userFolder & "\" & BackupFileName
            Next i
            bRetCode = True
        Catch

        End Try

        Return bRetCode
    End Function

    ''' <summary>
    ''' Runs the chosen backup or restore. It first proves the database is not in use elsewhere,
    ''' then validates the form, builds the archive path, confirms with the user and works with DB
    ''' and DB_Bank closed.
    ''' </summary>
    Private Sub comBackup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comBackup.Click
        Dim ZaimuConnectFlag As Boolean = False
        Dim BankConnectFlag As Boolean = False

        Dim strFiles As String

        Dim CarrentFileName As String

        Dim retCode As Boolean

        retCode = False

        ' DB is closed so its own lock file can go away; otherwise the deletes below would fail
        ' even when no other computer is connected.
        If (DB.State) <> 0 Then
            DB.Close()
        End If

        Try
            '切替自動振訳(ロックファイル)削除
            Dim folder As String = Path.GetDirectoryName(mdbName)
            Dim ldbName As String = folder & "\" & Path.GetFileNameWithoutExtension(mdbName) & ".LDB"

            ' File.Delete does not throw for a missing file, so only a lock file held open by
            ' another process reaches the Catch, which reports the data as busy and stops.
            File.Delete(ldbName)

            ldbName = folder & "\" & Path.GetFileNameWithoutExtension(TempMdbName) & ".LDB"
            File.Delete(ldbName)

        Catch ex As Exception
            If Mode = enumMode.BACKUP Then
                MessageBox.Show(Me, "他のコンピュータが使用しているためバックアップは開始できません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show(Me, "他のコンピュータが使用しているためリストアは開始できません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Application.DoEvents()
            DB.Open("")
            Exit Sub
        End Try

        ' The connection is reopened before the form checks, so every early Exit Sub below leaves
        ' DB open as it was.
        If DB.State = 0 Then
            DB.Open()
        End If

        If textBoxBackUpFolder.Text = "" Or textBoxFileName.Text = "" Then
            MessageBox.Show(Me, "バックアップ先を設定してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        CarrentFileName = Path.GetFileName(mdbName)

        strFiles = ""
        ' Forces an AZ2 extension: "data" becomes "data.AZ2", "data.az2" is kept (the compare is
        ' upper-cased), and "data.zip" becomes "data.zip.AZ2".
        If Path.GetExtension(textBoxBackUpFolder.Text & "\" & textBoxFileName.Text) = "" Then
            strFiles = textBoxBackUpFolder.Text & "\" & textBoxFileName.Text & ".AZ2"
        Else
            strFiles = textBoxBackUpFolder.Text & "\" & textBoxFileName.Text
            If StrConv(Path.GetExtension(strFiles), VbStrConv.Uppercase) <> ".AZ2" Then
                strFiles = strFiles & ".AZ2"
            End If
        End If

        If Mode = enumMode.BACKUP Then


            Dim res As String = ""
            Dim Message As String

            If RadioButtonAll.Checked = True Then
                Message = "全データをバックアップを開始します。よろしいですか？"

            ElseIf RadioButtonNow.Checked = True Then
                Dim strYear As String
                ' Picks the fiscal year shown in the prompt: when the operating month comes before
                ' the month of FirstDay (for example 2 against 4), the year is OperateYear minus
                ' one, otherwise OperateYear itself.
                If OperateMonth < Month(FirstDay) = True Then
                    strYear = (OperateYear - 1).ToString
                Else
                    strYear = OperateYear.ToString
                End If
                Message = "当年度（" & strYear & "年度）のバックアップを開始します。よろしいですか？"

            Else
                Exit Sub
            End If

            If MessageBox.Show(Me, Message, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub

            ' An existing archive is deleted only after the user agrees to overwrite it, before
            ' any data files are touched.
            If File.Exists(strFiles) = True Then
                If MessageBox.Show(Me, "既に同名のファイルが存在します。" & vbCrLf & "上書きしますか？", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
                File.Delete(strFiles)
            End If

            Cursor.Current = Cursors.WaitCursor

            ' Each flag records that its connection was open here, so the Finally reopens exactly
            ' what this method closed and nothing more.
            If DB IsNot Nothing AndAlso DB.State <> 0 Then
                DB.Close()
                ZaimuConnectFlag = True
            End If
            If DB_Bank IsNot Nothing AndAlso DB_Bank.State <> 0 Then
                DB_Bank.Close()
                BankConnectFlag = True
            End If

            Try
                'コントロール使用制御(実行中には実行できない)
                ExecuteEnabled(False)

                Application.DoEvents()
                LabelStatus.Text = "バックアップの準備中です．．．"
                Application.DoEvents()
                Dim recList As ArrayList = GetBackupFiles()
                ' With no files found nothing is written and no message is shown; the Finally
                ' still restores the connections and cursor.
                If recList.Count > 0 Then
                    Try
                        LabelStatus.Text = "圧縮中です．．．しばらくお待ちください。"
                        Application.DoEvents()

                        ' ClassZip takes the archive path and the file list; its ZipFile result
                        ' decides between the success and the error message.
                        Dim clsZip As New ClassZip(strFiles, recList)

                        If clsZip.ZipFile = True Then
                            'コントロール使用制御
                            ExecuteEnabled(True)
                            LabelStatus.Text = "バックアップは正常終了しました。"
                            Application.DoEvents()

                            ' The full archive path is saved so the next load splits it back into
                            ' the folder and name boxes.
                            SaveSetting(ExeName, "FILES", "BACKUP_FOLDER", strFiles)
                            MessageBox.Show(Me, "バックアップは正常に終了しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Close()
                        Else
                            'コントロール使用制御
                            ExecuteEnabled(True)
                            LabelStatus.Text = "バックアップエラー"
                            MessageBox.Show(Me, "バックアップはエラーになりました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Catch ex As Exception
                        'コントロール使用制御
                        ExecuteEnabled(True)
                        MessageBox.Show(Me, "バックアップはエラーになりました。" & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End Try
                End If
            Finally
                If ZaimuConnectFlag = True Then
                    DBOpen(DB)
                End If
                If BankConnectFlag = True Then
                    DBOpen(DB_Bank)
                End If
                Windows.Forms.Cursor.Current = Cursors.Default
            End Try

        ElseIf Mode = enumMode.RESTORE Then
            ' For a restore the same folder and name boxes name the source archive, with the AZ2
            ' extension added as above.
            If File.Exists(strFiles) = False Then
                MessageBox.Show(Me, "バックアップファイル：" & strFiles & vbCrLf & "は見つからないためリストアはできません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If textBoxRestoreFolder.Text = "" Then
                MessageBox.Show(Me, "リストア先を設定してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim res As String = ""
            Dim Message As String

            Message = "リストアを開始します。よろしいですか？"

            If MessageBox.Show(Me, Message, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub

            Cursor.Current = Cursors.WaitCursor

            'コントロール使用制御(実行中には実行できない)
            ExecuteEnabled(False)

            ' Here the controls are locked before the connections close, the reverse of the backup
            ' order.
            If DB IsNot Nothing AndAlso DB.State <> 0 Then
                DB.Close()
                ZaimuConnectFlag = True
            End If
            If DB_Bank IsNot Nothing AndAlso DB_Bank.State <> 0 Then
                DB_Bank.Close()
                BankConnectFlag = True
            End If

            Try
                Application.DoEvents()
                Try
                    LabelStatus.Text = "解凍しています．．．しばらくお待ちください。"
                    LabelStatus.ForeColor = SystemColors.ControlText
                    Application.DoEvents()

                    Dim restoreList As New ArrayList
                    ' Archives unpack into the user's temp folder first, so nothing in the restore
                    ' folder changes until every check below has passed.
                    Dim folder As String = System.IO.Path.GetTempPath '解凍先(Temp)

                    Dim clsUnZip As New ClassUnZip(strFiles, folder)

                    ' UnZipFile fills restoreList; a False result shows a plain error and copies
                    ' nothing.
                    If clsUnZip.UnZipFile(restoreList) = True Then
                        Try
                            '施設名クチェック
                            If CheckShisetuName(restoreList) = False Then
                                'コントロール使用制御
                                ExecuteEnabled(True)
                                ' This Exit Sub sits inside the outer Try, so its Finally still
                                ' reopens the connections and resets the cursor.
                                LabelStatus.Text = ""
                                MessageBox.Show(Me, "リストアはキャンセルされました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If

                            '完了チェック
                            LabelStatus.Text = "データをリストアしています。"
                            Application.DoEvents()

                            Dim f As String
                            ' First pass, checks only: a path containing the current database file
                            ' name (case-insensitive substring) is opened and updated, one
                            ' containing the bank master name is only opened, and all other files
                            ' are left alone.
                            For Each f In restoreList
                                If Path.GetFileName(f) <> "" Then
                                    ' Substring matching means any unpacked path containing the
                                    ' name counts, so with Kaikei.mdb open a TempKaikei.mdb entry
                                    ' is checked and updated too.
                                    If StrConv(f, VbStrConv.Lowercase).IndexOf(StrConv(CarrentFileName, VbStrConv.Lowercase)) >= 0 Then
                                        LabelStatus.Text = "財務データのチェックを行っています。"
                                        Application.DoEvents()

                                        Dim recDb As New ADODB.Connection
                                        Try
                                            DBOpen(recDb, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & f)

                                            ' The update runs on the unpacked copy, before it
                                            ' overwrites anything. An exception here ends the
                                            ' loop before any file is copied.
                                            DB_Update(recDb)
                                        Finally
                                            If recDb.State <> 0 Then
                                                recDb.Close()
                                            End If
                                        End Try
                                        Application.DoEvents()
                                    ElseIf StrConv(f, VbStrConv.Lowercase).IndexOf(StrConv("銀行マスタ.mdb", VbStrConv.Lowercase)) >= 0 Then
                                        LabelStatus.Text = "銀行マスタのチェックを行っています。"
                                        Application.DoEvents()

                                        ' Opening the bank master is the whole check: if it cannot
                                        ' be opened the exception ends the restore before the copy
                                        ' loop.
                                        Dim recDb As New ADODB.Connection
                                        Try
                                            DBOpen(recDb, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & f)

                                        Finally
                                            If recDb.State <> 0 Then
                                                recDb.Close()
                                            End If
                                        End Try
                                    End If
                                End If
                            Next f

                            ' Second pass: each unpacked file is copied flat into the restore
                            ' folder under its own name, overwriting existing files; entries whose
                            ' file name part is empty are skipped in both passes.
                            For Each f In restoreList
                                If Path.GetFileName(f) <> "" Then
                                    File.Copy(f, textBoxRestoreFolder.Text & "\" & Path.GetFileName(f), True)
                                End If
                            Next f

                            'コントロール使用制御
                            ExecuteEnabled(True)
                            ' Zaimu.INI may have just been overwritten, so settings are read again
                            ' before the form closes.
                            ReloadIniFile() 'iniファイルの再読み込み
                            LabelStatus.Text = "リストアは正常終了しました。"
                            Application.DoEvents()
                            MessageBox.Show(Me, "リストアは正常に終了しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Close()

                            Application.DoEvents()

                        Catch ex As Exception
                            'コントロール使用制御
                            ExecuteEnabled(True)
                            LabelStatus.Text = "リストアエラー"
                            Application.DoEvents()

                            MessageBox.Show(Me, "リストアはエラーになりました。" & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    Else
                        'コントロール使用制御
                        ExecuteEnabled(True)
                        LabelStatus.Text = "リストアエラー"
                        Application.DoEvents()

                        MessageBox.Show(Me, "リストアはエラーになりました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                Catch ex As Exception
                    'コントロール使用制御
                    ExecuteEnabled(True)
                    LabelStatus.Text = "リストアエラー"
                    Application.DoEvents()

                    MessageBox.Show(Me, "リストアはエラーになりました。" & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Finally
                If ZaimuConnectFlag = True Then
                    DBOpen(DB)
                End If
                If BankConnectFlag = True Then
                    DBOpen(DB_Bank)
                End If
                Windows.Forms.Cursor.Current = Cursors.Default
            End Try
        End If
    End Sub

    'コントロール使用制御(実行中には実行できない)
    Private Executing As Boolean = False

    ''' <summary>
    ''' Turns the three working areas on or off and keeps Executing as the opposite of value, which
    ''' frmSysBackup_FormClosing reads to refuse a close while a job runs.
    ''' </summary>
    Private Sub ExecuteEnabled(ByVal value As Boolean)
        Executing = Not value

        Me.PanelBackup.Enabled = value
        Me.PanelRestore.Enabled = value
        Me.picBottun.Enabled = value
    End Sub

    ''' <summary>
    ''' Returns False only when the user declines to go on after a facility-name mismatch; with no
    ''' Zaimu.INI in the list, or matching names, it returns True without asking.
    ''' </summary>
    Private Function CheckShisetuName(ByVal FileList As ArrayList) As Boolean
        Dim CurrentShisetuName As String = GetShisetuName()
        Dim Shikkou As Boolean = True

        For Each f As String In FileList
            ' The first path whose upper-cased form contains ZAIMU.INI after its first character
            ' decides the result; later matches are never read.
            If StrConv(f, VbStrConv.Uppercase).IndexOf("ZAIMU.INI") > 0 Then
                'iniファイル取得
                Dim ZaimuName As String = ""
                ' Reads ShisetuName from the CoData section of the unpacked INI into ZaimuName;
                ' the return code is not checked, so a failed read compares whatever ZaimuName
                ' holds.
                Dim ret As Integer = GetiniFile("CoData", "ShisetuName", f, ZaimuName)
                If CurrentShisetuName = ZaimuName Then
                    '同じであればOK
                    Exit For
                Else
                    '施設名が違っていれば実行するか確認を行う。
                    Dim Mes As String
                    Mes = "リストア先とリストア元の施設が違っています。" & vbCrLf & vbCrLf
                    Mes = Mes & "　　リストア先：" & CurrentShisetuName & vbCrLf
                    Mes = Mes & "　　リストア元：" & ZaimuName & vbCrLf & vbCrLf
                    Mes = Mes & "強制的にリストアを実行しますか？"

                    ' The second button, No, is the default, so pressing Enter cancels the
                    ' restore.
                    If MessageBox.Show(Me, Mes, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Shikkou = False
                    End If
                    Exit For
                End If
            End If
        Next f

        Return Shikkou
    End Function

    ''' <summary>
    ''' Reopens DB when it is closed and always returns True; neither argument is read.
    ''' </summary>
    Private Function CheckRestoreShisetu(ByVal restoreList As ArrayList, ByVal backupDirectory As String) As Boolean
        Dim bRet As Boolean = True

        If DB.State = 0 Then
            DB.Open()
        End If

        Return bRet
    End Function

    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Save_Kamoku()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Load_Kamoku()
    End Sub


    Private Sub comBackupPathSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comBackupPathSet.Click

        If Mode = enumMode.BACKUP Then
            'データのバックアップの場合
            SaveFileDialog1.InitialDirectory = textBoxBackUpFolder.Text
            SaveFileDialog1.Filter = "バックアップファイル(AZ2)|*.AZ2"
            SaveFileDialog1.FileName = textBoxFileName.Text
            If SaveFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                textBoxBackUpFolder.Text = Path.GetDirectoryName(SaveFileDialog1.FileName)
                textBoxFileName.Text = Path.GetFileNameWithoutExtension(SaveFileDialog1.FileName)
            End If

        ElseIf Mode = enumMode.RESTORE Then
            OpenFileDialog1.InitialDirectory = textBoxBackUpFolder.Text
            OpenFileDialog1.Filter = "バックアップファイル(AZ2)|*.AZ2"
            OpenFileDialog1.FileName = textBoxFileName.Text
            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                textBoxBackUpFolder.Text = Path.GetDirectoryName(OpenFileDialog1.FileName)
                textBoxFileName.Text = Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName)
            End If
        End If
    End Sub

    Private Sub frmSysBackup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Executing Then e.Cancel = True
    End Sub

    Private Sub frmSysBackup_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Mode comes from the launching menu button, so the same form serves both commands.
        Mode = CInt(MenuButton.Parameter)
        'バックアップ先とリストア先の初期値を設定
        Dim strFiles As String = GetSetting(ExeName, "FILES", "BACKUP_FOLDER", "")

        ' The saved setting is a full archive path; each part is parsed in its own Try so that a
        ' bad or empty value leaves that box blank instead of stopping the load.
        Try
            textBoxBackUpFolder.Text = Path.GetDirectoryName(strFiles)
        Catch ex As Exception
            textBoxBackUpFolder.Text = ""
        End Try

        Try
            textBoxFileName.Text = Path.GetFileNameWithoutExtension(strFiles)
        Catch ex As Exception
            textBoxFileName.Text = ""
        End Try

        RadioButtonAll.Checked = True

        'リストア場所を初期化
        textBoxRestoreFolder.Text = System.IO.Path.GetDirectoryName(mdbName)   '復元先
        ' The panel for the other mode is hidden and the form shrinks by that panel's height, so
        ' the layout depends on panel heights set in the designer.
        If Mode = enumMode.BACKUP Then
            Me.Text = "データのバックアップ"
            LabelStatus.Text = "設定を確認して実行をクリックしてください。"
            PanelRestore.Visible = False
            Me.Height = Me.Height - PanelRestore.Height
        Else
            Me.Text = "データのリストア（復元）"
            LabelStatus.Text = "設定を確認して実行をクリックしてください。"
            PanelTopBackup.Visible = False
            Me.Height = Me.Height - PanelTopBackup.Height
        End If
    End Sub
    '-----------------------------------------------------
    ' Ｃ．Ｓ．Ｖ．ファイル作成処理
    '-----------------------------------------------------
    '
    '   引数（入力項目）
    '       File_Name   As Object  -------------------- 作成される C.S.V. ファイル名
    '       Buf         As String  -------------------- １レーコード分
    '
    '-----------------------------------------------------
    Private Sub BildCSV(ByRef File_Name As Object, ByRef Buf As String)
        ' Opens the file in append mode for each call, writes Buf as one record with WriteLine,
        ' which encloses string values in quotation marks, and closes it again, so every call adds
        ' exactly one line.
        Dim Fn As Short

        Fn = FreeFile()

        '１レコード分書込み
        FileOpen(Fn, CStr(File_Name), OpenMode.Append)
        WriteLine(Fn, Buf)
        FileClose(Fn)
    End Sub

    '保存
    Private Sub Save_Kamoku()
        Dim WriteData As String

        ' Kamoku.dat lives beside the executable and is deleted first, because BildCSV only
        ' appends.
        Dim SaveFileName As String = My.Application.Info.DirectoryPath & "\Kamoku.dat"
        If IO.File.Exists(SaveFileName) = True Then
            IO.File.Delete(SaveFileName)
        End If

        Dim strSQL As New StringBuilder

        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  *")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_科目")
        strSQL.AppendLine("WHERE")
        ' Only rows of the current BusinessType are exported.
        strSQL.AppendLine("  事業区分 = " & BusinessType)

        Dim rec As New ADODB.Recordset
        ' Forward-only, read-only is enough because the rows are read once in order.
        rec.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If rec.EOF = False Then
                Do Until rec.EOF = True
                    WriteData = ""
                    ' Each row becomes 38 comma-joined fields in this fixed order, with DBNull
                    ' written as an empty field and no separator after the last.
                    WriteData = WriteData & If(IsDBNull(rec.Fields("ID").Value) = True, "", rec.Fields("ID").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("固定コード").Value) = True, "", rec.Fields("固定コード").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("科目コード").Value) = True, "", rec.Fields("科目コード").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("表示コード").Value) = True, "", rec.Fields("表示コード").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("フリガナ").Value) = True, "", rec.Fields("フリガナ").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("科目名").Value) = True, "", rec.Fields("科目名").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("印刷科目名").Value) = True, "", rec.Fields("印刷科目名").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("種別").Value) = True, "", rec.Fields("種別").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("経理区分").Value) = True, "", rec.Fields("経理区分").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("事業区分").Value) = True, "", rec.Fields("事業区分").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("印刷科目").Value) = True, "", rec.Fields("印刷科目").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("表示区分").Value) = True, "", rec.Fields("表示区分").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("処理区分").Value) = True, "", rec.Fields("処理区分").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("借貸区分").Value) = True, "", rec.Fields("借貸区分").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("消費税区分").Value) = True, "", rec.Fields("消費税区分").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("集計先コード").Value) = True, "", rec.Fields("集計先コード").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("収支集計先コード").Value) = True, "", rec.Fields("収支集計先コード").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("事業集計先コード").Value) = True, "", rec.Fields("事業集計先コード").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("分類コード").Value) = True, "", rec.Fields("分類コード").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("変更不可").Value) = True, "", rec.Fields("変更不可").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("補助科目設定").Value) = True, "", rec.Fields("補助科目設定").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("補助科目設定不可").Value) = True, "", rec.Fields("補助科目設定不可").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("部門設定").Value) = True, "", rec.Fields("部門設定").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("使用").Value) = True, "", rec.Fields("使用").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("改ページ").Value) = True, "", rec.Fields("改ページ").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("税率").Value) = True, "", rec.Fields("税率").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("レベル").Value) = True, "", rec.Fields("レベル").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("親レコード").Value) = True, "", rec.Fields("親レコード").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("月次貸借対照_集計先").Value) = True, "", rec.Fields("月次貸借対照_集計先").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("月次収支_集計先").Value) = True, "", rec.Fields("月次収支_集計先").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("月次事業_集計先").Value) = True, "", rec.Fields("月次事業_集計先").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("月次試算表_集計先").Value) = True, "", rec.Fields("月次試算表_集計先").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("資金日計表_集計先").Value) = True, "", rec.Fields("資金日計表_集計先").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("基準科目").Value) = True, "", rec.Fields("基準科目").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("本則消費税区分").Value) = True, "", rec.Fields("本則消費税区分").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("簡易消費税区分").Value) = True, "", rec.Fields("簡易消費税区分").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("就労フラグ1").Value) = True, "", rec.Fields("就労フラグ1").Value) & ","
                    WriteData = WriteData & If(IsDBNull(rec.Fields("就労フラグ2").Value) = True, "", rec.Fields("就労フラグ2").Value)

                    ' The record is written before MoveNext, so the loop ends with the line for
                    ' the last row already in the file.
                    BildCSV(SaveFileName, WriteData)

                    rec.MoveNext()
                Loop
            End If
        Finally
            rec.Close()
        End Try

        MessageBox.Show(Me, "バックアップは完了しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    '読込
    Private Function Load_Kamoku() As String
        Return ""
    End Function

    Private Sub frmSysBackup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub comRestorePathSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comRestorePathSet.Click
        ' The dialog starts at the current restore folder and replaces the text box only on OK.
        FolderBrowserDialog1.SelectedPath = textBoxRestoreFolder.Text
        FolderBrowserDialog1.Description = "データのリストア先を設定してください。"
        If FolderBrowserDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            textBoxRestoreFolder.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub
End Class
