Option Strict Off
Option Explicit On

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Install folder of the main accounting application, read from the registry in comStart_Click
    ''' with a fixed default path. After a successful load the CSV is copied into its 会計基準_Data
    ''' subfolder, so that folder holds the account list the database was last built from.
    ''' </summary>
    Private ZaimuAppPath As String

    '科目テーブルの定義体
    Private Structure stField
        ''' <summary>
        ''' Column definition used to build the scratch table TEMP_科目: Name and Type go straight to
        ''' ADOX Columns.Append, Size is passed on only when above zero (only 印刷科目名 uses 60), and
        ''' Null is written to the column's Jet "Allow Zero Length" property when True.
        ''' </summary>
        Dim Name As String
        Dim Type As ADOX.DataTypeEnum
        Dim Size As Integer
        Dim Null As Boolean

        ''' <summary>
        ''' Positional constructor so each FieldType entry can be declared inline; the four
        ''' arguments are stored unchanged.
        ''' </summary>
        Public Sub New(ByVal _name As String, ByVal _type As ADOX.DataTypeEnum, ByVal _size As Integer, ByVal _null As Boolean)
            Name = _name
            Type = _type
            Size = _size
            Null = _null
        End Sub
    End Structure

    '科目テーブル項目定数名称
    Private FieldType() As stField = { _
       New stField("ID", ADOX.DataTypeEnum.adInteger, 0, True), _
       New stField("固定コード", ADOX.DataTypeEnum.adInteger, 0, True), _
       New stField("科目コード", ADOX.DataTypeEnum.adInteger, 0, True), _
       New stField("印刷科目名", ADOX.DataTypeEnum.adVarWChar, 60, True), _
       New stField("種別", ADOX.DataTypeEnum.adInteger, 0, True), _
       New stField("事業区分", ADOX.DataTypeEnum.adInteger, 0, True), _
       New stField("残高", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("期首残高", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("前年度残高", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("前年度予算額", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("予算_1", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("予算_2", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("予算_3", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("予算_4", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("前年度内部取引_99", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("前年度内部取引_98", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("前年度内部取引_97", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("前年度内部取引_91", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("未使用_00", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税支出に係る特定収入_01", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("使金不特定の特定収入_02", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("特定収入以外の収入_03", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税売上_11", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("非課税売上_31", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税売上に係る課税仕入_51", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("非課税売上に係る課税仕入_61", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("共通課税仕入_71", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税支出外_81", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税区分が未確定取引_90", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_111", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_112", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_113", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_114", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_115", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_116", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("不課税_05", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("執行予算額", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("仮想予算額", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("借方計", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("貸方計", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("借方累計", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("貸方累計", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("内部取引_99", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("内部取引_98", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("内部取引_97", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("内部取引_91", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("手動内部取引", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1101", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1102", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1103", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1111", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1112", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1113", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1121", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1122", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1123", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1131", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1132", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1133", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1141", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1142", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1143", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1151", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1152", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1153", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1161", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1162", ADOX.DataTypeEnum.adCurrency, 0, True), _
       New stField("課税収入_1163", ADOX.DataTypeEnum.adCurrency, 0, True)}

    ''' <summary>
    ''' Full path of the CSV the run loads from, resolved in comStart_Click from LabelKamokuData.
    ''' The file must be named KamokuData.txt, ignoring letter case, or the run stops before any
    ''' change is made.
    ''' </summary>
    Private SourceKamoku As String = System.String.Empty        'KamokuData.txt

    ''' <summary>
    ''' Per-user work folder under the roaming application data folder. The trailing backslash
    ''' matters because file names are appended directly, as in tempFolder &amp; "Schema.ini". The
    ''' CSV is copied here because the Jet text driver in OpenCsvKamoku uses this folder as its data
    ''' source and the file name as the table name, and it also reads any Schema.ini found in the
    ''' same folder.
    ''' </summary>
    Private tempFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\evtarex\temp\"

    '更新する経理区分の一覧
    Dim KeiriKubunList As New System.Collections.ArrayList
    
    ''' <summary>
    ''' Target columns in M_科目金額 that ZandakaRestore overwrites, paired by position with the values
    ''' it reads from TEMP_科目. The order must stay in step with that value list; the budget columns
    ''' are 予算額1 to 予算額4 here but 予算_1 to 予算_4 in TEMP_科目, so this list and FieldType's names cannot
    ''' be swapped for each other even though the other names match.
    ''' </summary>
    Private FieldZandakaList() = { _
                                    "残高", _
                                    "期首残高", _
                                    "前年度残高", _
                                    "前年度予算額", _
                                    "予算額1", _
                                    "予算額2", _
                                    "予算額3", _
                                    "予算額4", _
                                    "前年度内部取引_99", _
                                    "前年度内部取引_98", _
                                    "前年度内部取引_97", _
                                    "前年度内部取引_91", _
                                    "未使用_00", _
                                    "課税支出に係る特定収入_01", _
                                    "使金不特定の特定収入_02", _
                                    "特定収入以外の収入_03", _
                                    "課税売上_11", _
                                    "非課税売上_31", _
                                    "課税売上に係る課税仕入_51", _
                                    "非課税売上に係る課税仕入_61", _
                                    "共通課税仕入_71", _
                                    "課税支出外_81", _
                                    "課税区分が未確定取引_90", _
                                    "課税収入_111", _
                                    "課税収入_112", _
                                    "課税収入_113", _
                                    "課税収入_114", _
                                    "課税収入_115", _
                                    "課税収入_116", _
                                    "不課税_05", _
                                    "執行予算額", _
                                    "仮想予算額", _
                                    "借方計", _
                                    "貸方計", _
                                    "借方累計", _
                                    "貸方累計", _
                                    "内部取引_99", _
                                    "内部取引_98", _
                                    "内部取引_97", _
                                    "内部取引_91", _
                                    "手動内部取引", _
                                    "課税収入_1101", _
                                    "課税収入_1102", _
                                    "課税収入_1103", _
                                    "課税収入_1111", _
                                    "課税収入_1112", _
                                    "課税収入_1113", _
                                    "課税収入_1121", _
                                    "課税収入_1122", _
                                    "課税収入_1123", _
                                    "課税収入_1131", _
                                    "課税収入_1132", _
                                    "課税収入_1133", _
                                    "課税収入_1141", _
                                    "課税収入_1142", _
                                    "課税収入_1143", _
                                    "課税収入_1151", _
                                    "課税収入_1152", _
                                    "課税収入_1153", _
                                    "課税収入_1161", _
                                    "課税収入_1162", _
                                    "課税収入_1163" _
                                    }

    '科目金額テーブルの新規レコード
    Private KamokuKingakuFieldList() = {"ID", "固定コード", "事業区分"}

    '科目テーブルの新規レコード
    Private KamokuFieldList() = _
                                { _
                                    "ID", _
                                    "固定コード", _
                                    "科目コード", _
                                    "表示コード", _
                                    "フリガナ", _
                                    "科目名", _
                                    "印刷科目名", _
                                    "種別", _
                                    "経理区分", _
                                    "事業区分", _
                                    "印刷科目", _
                                    "表示区分", _
                                    "処理区分", _
                                    "借貸区分", _
                                    "消費税区分", _
                                    "集計先コード", _
                                    "収支集計先コード", _
                                    "事業集計先コード", _
                                    "分類コード", _
                                    "変更不可", _
                                    "補助科目設定", _
                                    "補助科目設定不可", _
                                    "部門設定", _
                                    "使用", _
                                    "改ページ", _
                                    "税率", _
                                    "レベル", _
                                    "親レコード", _
                                    "月次貸借対照_集計先", _
                                    "月次収支_集計先", _
                                    "月次事業_集計先", _
                                    "月次試算表_集計先", _
                                    "資金日計表_集計先", _
                                    "基準科目", _
                                    "本則消費税区分", _
                                    "簡易消費税区分", _
                                    "就労フラグ1", _
                                    "就労フラグ2" _
                                }


	''' <summary>
	''' Closing the form raises FormClosed, which closes DB if it is still open.
	''' </summary>
	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		'終了
		Me.Close()
	End Sub

	''' <summary>
	''' Lets the user pick the database file; the chosen path goes into txtDataPath, which
	''' comStart_Click reads as mdbName. The filter offers two groups, DB_KAIKEI*.mdb or
	''' DB_NEXT_KAIKEI.mdb, and Zaimu*.mdb or TempZaimu.mdb; cancelling leaves the current path
	''' untouched.
	''' </summary>
	Private Sub comSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comSearch.Click
		'ファイルの参照
		Dim result As System.Windows.Forms.DialogResult
		
		'データファイルを探すための初期設定
		OpenFileDialog1.Filter = "新会計データ|DB_KAIKEI*.mdb;DB_NEXT_KAIKEI.mdb" & "|" & "旧会計データ|Zaimu*.mdb;TempZaimu.mdb"
		' Starts browsing in the folder of the current path; Form1_Load always fills txtDataPath
		' with a full file path, so on first use this is the data folder or the program folder.
		OpenFileDialog1.InitialDirectory = IO.Path.GetDirectoryName(txtDataPath.Text)
		
		'ダイアログ表示
		result = OpenFileDialog1.ShowDialog(Me)
		
		'OK以外の時は終了
		If result <> Windows.Forms.DialogResult.OK Then Exit Sub
		
		'データファイルの場所を格納
		txtDataPath.Text = OpenFileDialog1.FileName
		' Stores the chosen path in the VB application registry area through SaveSetting.
		SaveSetting("GomiReg", "FILE", "TARGET_FILE_NAME", txtDataPath.Text)
		
	End Sub

    ''' <summary>
    ''' KamokuData.txtを読み込むスキーマファイルの作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateSchemaFile()
        Dim schema As String
        Dim iFileNo As Integer

        ' Schema.ini is written next to the temp copy of KamokuData.txt because the Jet text
        ' driver looks for it in the folder it opens as the data source; its entries give the
        ' header-row flag, the CSV format, the character set and one type per column.
        schema = tempFolder & "Schema.ini"
        ' FreeFile returns a file number not currently in use, which every PrintLine and the final
        ' FileClose must share.
        iFileNo = FreeFile()
        ' Output mode creates the file or truncates an existing one, so each call rewrites
        ' Schema.ini from scratch rather than appending more sections.
        FileOpen(iFileNo, schema, OpenMode.Output)

        ' Try/Finally releases the file number even if a write fails part way, so a later FreeFile
        ' or FileOpen on the same path is not blocked.
        Try

            PrintLine(iFileNo, "(KamokuData.txt)")
            PrintLine(iFileNo, "ColNameHeader = True")
            PrintLine(iFileNo, "Format = CSVDelimited")
            ' MaxScanRows = 0 tells the Jet text driver to scan every row rather than a sample
            ' when it has to guess a column type.
            PrintLine(iFileNo, "MaxScanRows = 0")
            PrintLine(iFileNo, "CharacterSet = OEM")
            ' ColN entries map CSV columns by position, 1 to 38, so the numbering must follow the
            ' order of the CSV header line.
            PrintLine(iFileNo, "Col1=""ID""" & "Long")
            PrintLine(iFileNo, "Col2=""固定コード""" & "Long")
            PrintLine(iFileNo, "Col3=""科目コード""" & "Long")
            PrintLine(iFileNo, "Col4=""表示コード""" & "Long")
            ' The three text columns are declared 60 characters wide, the same width TEMP_科目 gives
            ' 印刷科目名.
            PrintLine(iFileNo, "Col5=""フリガナ""" & "Char Width 60")
            PrintLine(iFileNo, "Col6=""科目名""" & "Char Width 60")
            PrintLine(iFileNo, "Col7=""印刷科目名""" & "Char Width 60")
            PrintLine(iFileNo, "Col8=""種別""" & "Long")
            PrintLine(iFileNo, "Col9=""経理区分""" & "Long")
            PrintLine(iFileNo, "Col10=""事業区分""" & "Long")
            PrintLine(iFileNo, "Col11=""印刷科目""" & "Long")
            PrintLine(iFileNo, "Col12=""表示区分""" & "Long")
            PrintLine(iFileNo, "Col13=""処理区分""" & "Long")
            PrintLine(iFileNo, "Col14=""借貸区分""" & "Long")
            PrintLine(iFileNo, "Col15=""消費税区分""" & "Long")
            PrintLine(iFileNo, "Col16=""集計先コード""" & "Long")
            PrintLine(iFileNo, "Col17=""収支集計先コード""" & "Long")
            PrintLine(iFileNo, "Col18=""事業集計先コード""" & "Long")
            PrintLine(iFileNo, "Col19=""分類コード""" & "Long")
            PrintLine(iFileNo, "Col20=""変更不可""" & "Long")
            PrintLine(iFileNo, "Col21=""補助科目設定""" & "Long")
            PrintLine(iFileNo, "Col22=""補助科目設定不可""" & "Long")
            PrintLine(iFileNo, "Col23=""部門設定""" & "Long")
            ' 使用 and 親レコード are read as Bit (Boolean), 税率 as Double and the other numeric columns
            ' as Long.
            PrintLine(iFileNo, "Col24=""使用""" & "Bit")
            PrintLine(iFileNo, "Col25=""改ページ""" & "Long")
            PrintLine(iFileNo, "Col26=""税率""" & "Double")
            PrintLine(iFileNo, "Col27=""レベル""" & "Long")
            PrintLine(iFileNo, "Col28=""親レコード""" & "Bit")
            PrintLine(iFileNo, "Col29=""月次賃借対照_集計先""" & "Long")
            PrintLine(iFileNo, "Col30=""月次収支_集計先""" & "Long")
            PrintLine(iFileNo, "Col31=""月次事業_集計先""" & "Long")
            PrintLine(iFileNo, "Col32=""月次試算表_集計先""" & "Long")
            PrintLine(iFileNo, "Col33=""資金日計表_集計先""" & "Long")
            PrintLine(iFileNo, "Col34=""基準科目""" & "Long")
            PrintLine(iFileNo, "Col35=""本則消費税区分""" & "Long")
            PrintLine(iFileNo, "Col36=""簡易消費税区分""" & "Long")
            PrintLine(iFileNo, "Col37=""就労フラグ1""" & "Long")
            PrintLine(iFileNo, "Col38=""就労フラグ2""" & "Long")
        Finally
            FileClose(iFileNo)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the whole regeneration. After checks and confirmations it opens one outer transaction
    ''' that covers saving amounts to TEMP_科目, pruning M_科目 and M_科目金額, loading the CSV for each
    ''' category, restoring amounts and setting parent flags; that is committed before the
    ''' recalculation loop, which then uses one transaction per category. Buttons and the menu stay
    ''' disabled meanwhile, and the outer Finally restores them and closes DB.
    ''' </summary>
    Private Sub comStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comStart.Click
        Dim NewID As Integer
        Dim i As Integer
        Dim MsgRet As Microsoft.VisualBasic.MsgBoxResult
        Dim RS As ADODB.Recordset
        Dim RS_CSV As ADODB.Recordset
        Dim RS_Kamoku As ADODB.Recordset
        Dim RecordCount_CSV As Integer
        Dim KamokuDate As ModuleKamokuBase.stKamokuDate
        Dim KeiriKubun As ModuleZandaka.stKeiriKubun
        Dim cmd As ADODB.Command
        Dim prm As ADODB.Parameter
        Dim sql As New System.Text.StringBuilder
        Dim retcode As Integer
        Dim NewMssgEtxt As String
        Dim ret As Boolean
        Dim DtSts As Integer

        'データベースの場所を取得
        mdbName = txtDataPath.Text

        ' Lets the form repaint after the click before the file and database checks below run on
        ' the UI thread.
        Application.DoEvents()

        Call ClassAuthority.FileSecurityFull(My.Application.Info.DirectoryPath)

        'チェック
        If System.IO.File.Exists(mdbName) = False Then
            MsgBox("データベースが見つかりませんでした。", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If

        'データベース接続子をクローズする
        If DB.State <> ADODB.ObjectStateEnum.adStateClosed Then
            DB.Close()
        End If

        ' Jet 4.0 provider, so the target must be an .mdb the Jet engine can open; mdbName is also
        ' the path later used to find Zaimu.INI.
        DB.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName

        'データベースへの接続
        Try
            DB.Open()
            ' Raises Jet's per-file lock limit for this connection, since the run deletes and
            ' inserts rows for every category inside one transaction and the locks are held until
            ' the commit.
            DB.Properties("Jet OLEDB:Max Locks Per File").Value = 50000
        Catch ex As Exception
            ' A failure from Open or the property set ends the run here, before the controls are
            ' disabled or any transaction is started.
            MessageBox.Show(Me, "データベースを開くことができませんでした。" & Chr(13) & Chr(10) & _
                                               "場所：" & mdbName, "科目の再生性", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Case-sensitive substring test on the file name only: Zaimu.mdb and TempZaimu.mdb both
        ' match and trigger the warning, while Zaimu2.mdb or zaimu.mdb do not. The question
        ' defaults to No.
        If System.IO.Path.GetFileName(mdbName).IndexOf("Zaimu.mdb") >= 0 Then
            '新会計基準のデータから呼ばれていない時の警告
            MsgRet = MessageBox.Show(Me, "選択されたデータは新会計基準のデータ形式ではありません。科目の再生成を実行しますか？", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            ' MessageBox.Show returns a DialogResult; with Option Strict Off it is stored in a
            ' MsgBoxResult, and the check still works because both enums give No the value 7.
            If MsgRet = MsgBoxResult.No Then
                Exit Sub
            End If

            Application.DoEvents()
        End If

        'Kamokudata.txtの保存場所をを決定
        If LabelKamokuData.Text = "デスクトップ" Then
            ' The desktop marker maps to KamokuData.txt in the user's desktop folder; a label
            ' holding an existing file path is used as it stands.
            SourceKamoku = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\KamokuData.txt"
        ElseIf IO.File.Exists(LabelKamokuData.Text) Then
            SourceKamoku = LabelKamokuData.Text
        Else
            ' Any other label text is taken as a folder: a label holding folder F gives
            ' F\KamokuData.txt.
            SourceKamoku = LabelKamokuData.Text & "\KamokuData.txt"
        End If

        ' If the resolved file is missing the user gets one chance to pick it; cancelling resets
        ' the cursor, button and label, reports the cancellation and stops before anything is
        ' changed.
        If System.IO.File.Exists(SourceKamoku) = False Then
            MsgBox("科目データが見つかりませんでした。" & vbLf & vbCr & _
                   "科目データの場所を選択してください。" _
                   , MsgBoxStyle.Information)
            OpenFileDialog1.Title = "科目データの選択"
            OpenFileDialog1.InitialDirectory = IO.Path.GetDirectoryName(SourceKamoku)
            OpenFileDialog1.Filter = "科目データ(KamokuData.txt)|KamokuData.txt"
            OpenFileDialog1.FileName = ""

            Dim dd As DialogResult
            dd = OpenFileDialog1.ShowDialog(Me)

            Application.DoEvents()

            If dd = DialogResult.OK Then
                SourceKamoku = OpenFileDialog1.FileName
            Else
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                comStart.Enabled = True
                Label1.Text = ""
                MessageBox.Show(Me, "科目の生成はキャンセルされました。", "科目の生成", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If

        ' Lower-cases the whole path and compares only the file name, so KAMOKUDATA.TXT passes
        ' while KamokuData (2).txt, or an existing-file label with another name, is rejected. The
        ' fixed name matters because the temp copy is later opened as KamokuData.txt.
        If System.IO.Path.GetFileName(StrConv(SourceKamoku, VbStrConv.Lowercase)) <> "kamokudata.txt" Then
            MessageBox.Show(Me, "指定されたファイルは科目データではありません。" & vbCrLf & "再度指定してください。" & vbCrLf & "ファイル名：" & IO.Path.GetFileName(SourceKamoku), "科目の生成", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' DtSts holds the MessageBox result as Integer; comparing it with MsgBoxResult.No works
        ' because that value, 7, is also DialogResult.No.
        DtSts = MessageBox.Show(Me, "科目の生成を実行します。よろしいですか？", "科目の生成", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If DtSts = MsgBoxResult.No Then
            Exit Sub
        End If

        Application.DoEvents()

        ' Creates the work folder on first use; CreateDirectory also creates any missing parent
        ' folders.
        If Not System.IO.Directory.Exists(tempFolder) Then
            System.IO.Directory.CreateDirectory(tempFolder)
        End If

        'KamokuData.txtをtempにコピー
        System.IO.File.Copy(SourceKamoku, tempFolder & System.IO.Path.GetFileName(SourceKamoku), True)

        Dim ZaimuIniFile As String
        ' Fiscal year bounds come from Zaimu.INI in the same folder as the database, section
        ' CoData.
        ZaimuIniFile = System.IO.Path.GetDirectoryName(mdbName) & "\Zaimu.INI"
        Dim RetStr As String = String.Empty

        ' FirstDay falls back to the first day of month 4 of the current fiscal year: in months 4
        ' to 12 the current year is used, in months 1 to 3 the previous one, so a run in month 2
        ' of year Y starts the year in month 4 of Y-1.
        i = GetiniFile("CoData", "FirstDay", ZaimuIniFile, RetStr)
        If IsDate(RetStr) Then
            FirstDay = CType(RetStr, Date)
        Else
            If Now.Month > 3 Then
                FirstDay = CDate(CStr(Now.Year) & "/4/1")
            Else
                FirstDay = CDate(CStr(Now.Year - 1) & "/4/1")
            End If
        End If

        ' Without a valid FinalDay in the file, the year ends one day before the same date a year
        ' after FirstDay; a FirstDay on the first of month 4 in year Y gives the last day of month
        ' 3 in Y+1.
        i = GetiniFile("CoData", "FinalDay", ZaimuIniFile, RetStr)
        If IsDate(RetStr) Then
            FinalDay = CType(RetStr, Date)
        Else
            FinalDay = FirstDay.AddYears(1).AddDays(-1)
        End If

        '科目データの更新日時を確認
        retcode = CompareKamokuDate(tempFolder & "KamokuData.txt", KamokuDate)
        Select Case retcode
            Case 0  ' 科目データと現在使用科目の更新日時が等しい時
                ' FormWarning is shown modally and disposed in Finally, including when the user
                ' answers No and the Sub exits here, before any change has been made.
                With New FormWarning
                    Try
                        .Message = "科目データと現在使用科目の更新日時が一致しています。"
                        .MessageColor = Color.Green
                        .KamokuFileDate = KamokuDate.File
                        .DatabaseKamokuDate = KamokuDate.DataBase
                        If .ShowDialog(Me) = Windows.Forms.DialogResult.No Then
                            Exit Sub
                        End If
                    Finally
                        .Dispose()
                    End Try
                    Application.DoEvents()

                End With
            Case -1 ' 科目データの方が現在使用科目より古い時
                With New FormWarning
                    Try
                        .Message = "科目データは現在使用科目より更新日が古いです。"
                        .MessageColor = Color.OrangeRed
                        .KamokuFileDate = KamokuDate.File
                        .DatabaseKamokuDate = KamokuDate.DataBase
                        If .ShowDialog(Me) = Windows.Forms.DialogResult.No Then
                            Exit Sub
                        End If
                    Finally
                        .Dispose()
                    End Try
                    Application.DoEvents()
                End With
        End Select
        ' Drops the index named ID on M_科目金額 before the bulk work; this runs before the
        ' transaction starts, and the error raised when no such index exists is ignored so the run
        ' goes on.
        Dim sql_index As New System.Text.StringBuilder
        sql_index.AppendLine("DROP INDEX ID ON M_科目金額")
        Try
            DB.Execute(sql_index.ToString)
        Catch
            'ERR:インデックスが存在しない
        End Try

        ' From here on the controls stay disabled until the outer Finally re-enables them,
        ' whichever way the Try block is left.
        comStart.Enabled = False
        comClose.Enabled = False
        MainMenu1.Enabled = False
        comSearch.Enabled = False
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Try
            Label1.Text = "残高，予算の保持中..."
            Label1.Refresh()

            ' Outer transaction: every change up to the CommitTrans after SetOyaRecord is undone
            ' together when a later step calls RollbackTrans.
            DB.BeginTrans()

            'TEMP_科目テーブルの生成
            Dim Catalog As ADOX.Catalog
            Dim Table As ADOX.Table
            Try

                ' ADOX works through the same open connection, so TEMP_科目 is created in the
                ' database being regenerated.
                Catalog = New ADOX.Catalog
                Catalog.ActiveConnection = DB

                'すでに存在していればTEMP_科目テーブルを削除
                Try
                    ' A TEMP_科目 left from an earlier run is removed first so the new table starts
                    ' empty; the error raised when it does not exist is ignored.
                    Catalog.Tables.Delete("TEMP_科目")
                Catch
                    'ERR:もともと存在しない
                End Try

                Table = New ADOX.Table
                Table.Name = "TEMP_科目"
                Table.ParentCatalog = Catalog

                ' Builds one column per FieldType entry in declaration order; only entries with a
                ' Size above zero pass a width, which here is the text column 印刷科目名. Null is True
                ' for every entry, so the Allow Zero Length property is set on each column.
                For Each Field As stField In FieldType
                    If Field.Size > 0 Then
                        Table.Columns.Append(Field.Name, Field.Type, Field.Size)
                    Else
                        Table.Columns.Append(Field.Name, Field.Type, 0)
                    End If
                    If Field.Null Then
                        Table.Columns(Field.Name).Properties("Jet OLEDB:Allow Zero Length").Value = Field.Null
                    End If
                Next
                ' Appending to the catalog creates the table in the database; until then Table
                ' exists only in memory.
                Catalog.Tables.Append(Table)

            Catch ex As Exception
                ' Rolls back the outer transaction and stops; the outer Finally still restores the
                ' controls and closes DB.
                DB.RollbackTrans()
                MessageBox.Show(Me, ex.Message, "科目の生成", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            ' Column names for the AddNew into TEMP_科目; they must match FieldType's names and the
            ' order of the value array below one for one, and the first entry receives the running
            ' NewID rather than a source ID.
            Dim KamokuFields() = {"ID", "固定コード", "科目コード", "印刷科目名", "種別", _
                                      "事業区分", "残高", "期首残高", "前年度残高", "前年度予算額", _
                                      "予算_1", "予算_2", "予算_3", "予算_4", "前年度内部取引_99", _
                                      "前年度内部取引_98", "前年度内部取引_97", "前年度内部取引_91", "未使用_00", "課税支出に係る特定収入_01", _
                                      "使金不特定の特定収入_02", "特定収入以外の収入_03", "課税売上_11", "非課税売上_31", "課税売上に係る課税仕入_51", _
                                      "非課税売上に係る課税仕入_61", "共通課税仕入_71", "課税支出外_81", "課税区分が未確定取引_90", "課税収入_111", _
                                      "課税収入_112", "課税収入_113", "課税収入_114", "課税収入_115", "課税収入_116", _
                                      "不課税_05", "執行予算額", "仮想予算額", "借方計", "貸方計", _
                                      "借方累計", "貸方累計", "内部取引_99", "内部取引_98", "内部取引_97", _
                                      "内部取引_91", "手動内部取引", "課税収入_1101", "課税収入_1102", "課税収入_1103", _
                                      "課税収入_1111", "課税収入_1112", "課税収入_1113", "課税収入_1121", "課税収入_1122", _
                                      "課税収入_1123", "課税収入_1131", "課税収入_1132", "課税収入_1133", "課税収入_1141", _
                                      "課税収入_1142", "課税収入_1143", "課税収入_1151", "課税収入_1152", "課税収入_1153", _
                                      "課税収入_1161", "課税収入_1162", "課税収入_1163"}

            ' Reads every account with its amount row. LEFT JOIN keeps accounts that have no
            ' M_科目金額 row for the same 事業区分 and 固定コード; their amount fields come back Null and are
            ' saved as Null. Rows are ordered by 固定コード.
            sql.Length = 0
            sql.AppendLine("SELECT")
            sql.AppendLine("  M_科目.固定コード,")
            sql.AppendLine("  M_科目.科目コード,")
            sql.AppendLine("  M_科目.印刷科目名,")
            sql.AppendLine("  M_科目.種別,")
            sql.AppendLine("  M_科目.事業区分,")
            sql.AppendLine("  M_科目金額.残高,")
            sql.AppendLine("  M_科目金額.期首残高,")
            sql.AppendLine("  M_科目金額.前年度残高,")
            sql.AppendLine("  M_科目金額.前年度予算額,")
            sql.AppendLine("  M_科目金額.予算額1,")
            sql.AppendLine("  M_科目金額.予算額2,")
            sql.AppendLine("  M_科目金額.予算額3,")
            sql.AppendLine("  M_科目金額.予算額4,")
            sql.AppendLine("  M_科目金額.前年度内部取引_99,")
            sql.AppendLine("  M_科目金額.前年度内部取引_98,")
            sql.AppendLine("  M_科目金額.前年度内部取引_97,")
            sql.AppendLine("  M_科目金額.前年度内部取引_91,")
            sql.AppendLine("  M_科目金額.未使用_00,")
            sql.AppendLine("  M_科目金額.課税支出に係る特定収入_01,")
            sql.AppendLine("  M_科目金額.使金不特定の特定収入_02,")
            sql.AppendLine("  M_科目金額.特定収入以外の収入_03,")
            sql.AppendLine("  M_科目金額.課税売上_11,")
            sql.AppendLine("  M_科目金額.非課税売上_31,")
            sql.AppendLine("  M_科目金額.課税売上に係る課税仕入_51,")
            sql.AppendLine("  M_科目金額.非課税売上に係る課税仕入_61,")
            sql.AppendLine("  M_科目金額.共通課税仕入_71,")
            sql.AppendLine("  M_科目金額.課税支出外_81,")
            sql.AppendLine("  M_科目金額.課税区分が未確定取引_90,")
            sql.AppendLine("  M_科目金額.課税収入_111,")
            sql.AppendLine("  M_科目金額.課税収入_112,")
            sql.AppendLine("  M_科目金額.課税収入_113,")
            sql.AppendLine("  M_科目金額.課税収入_114,")
            sql.AppendLine("  M_科目金額.課税収入_115,")
            sql.AppendLine("  M_科目金額.課税収入_116,")
            sql.AppendLine("  M_科目金額.不課税_05,")
            sql.AppendLine("  M_科目金額.執行予算額,")
            sql.AppendLine("  M_科目金額.仮想予算額,")
            sql.AppendLine("  M_科目金額.借方計,")
            sql.AppendLine("  M_科目金額.貸方計,")
            sql.AppendLine("  M_科目金額.借方累計,")
            sql.AppendLine("  M_科目金額.貸方累計,")
            sql.AppendLine("  M_科目金額.内部取引_99,")
            sql.AppendLine("  M_科目金額.内部取引_98,")
            sql.AppendLine("  M_科目金額.内部取引_97,")
            sql.AppendLine("  M_科目金額.内部取引_91,")
            sql.AppendLine("  M_科目金額.手動内部取引,")
            sql.AppendLine("  M_科目金額.課税収入_1101,")
            sql.AppendLine("  M_科目金額.課税収入_1102,")
            sql.AppendLine("  M_科目金額.課税収入_1103,")
            sql.AppendLine("  M_科目金額.課税収入_1111,")
            sql.AppendLine("  M_科目金額.課税収入_1112,")
            sql.AppendLine("  M_科目金額.課税収入_1113,")
            sql.AppendLine("  M_科目金額.課税収入_1121,")
            sql.AppendLine("  M_科目金額.課税収入_1122,")
            sql.AppendLine("  M_科目金額.課税収入_1123,")
            sql.AppendLine("  M_科目金額.課税収入_1131,")
            sql.AppendLine("  M_科目金額.課税収入_1132,")
            sql.AppendLine("  M_科目金額.課税収入_1133,")
            sql.AppendLine("  M_科目金額.課税収入_1141,")
            sql.AppendLine("  M_科目金額.課税収入_1142,")
            sql.AppendLine("  M_科目金額.課税収入_1143,")
            sql.AppendLine("  M_科目金額.課税収入_1151,")
            sql.AppendLine("  M_科目金額.課税収入_1152,")
            sql.AppendLine("  M_科目金額.課税収入_1153,")
            sql.AppendLine("  M_科目金額.課税収入_1161,")
            sql.AppendLine("  M_科目金額.課税収入_1162,")
            sql.AppendLine("  M_科目金額.課税収入_1163")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_科目 LEFT JOIN M_科目金額 ON (M_科目.事業区分 = M_科目金額.事業区分) AND (M_科目.固定コード = M_科目金額.固定コード)")
            sql.AppendLine("ORDER BY")
            sql.AppendLine("  M_科目.固定コード")

            RS = New ADODB.Recordset
            ' Static, read-only cursor: the rows are only walked once to copy them.
            RS.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                ' When M_科目 is empty nothing is saved and TEMP_科目 stays empty, so ZandakaRestore
                ' later finds no match for any new amount row.
                If RS.EOF = False Then

                    Dim RS_SaveZandaka As ADODB.Recordset
                    Try
                        sql.Length = 0
                        sql.AppendLine("SELECT")
                        sql.AppendLine("  *")
                        sql.AppendLine("FROM")
                        sql.AppendLine("  TEMP_科目")
                        RS_SaveZandaka = New ADODB.Recordset
                        ' Forward-only optimistic cursor over TEMP_科目, opened just to append rows.
                        RS_SaveZandaka.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
                        Try
                            ' IDs in TEMP_科目 are a plain 1-based row count; matching later uses
                            ' 固定コード and 事業区分, never this ID.
                            NewID = 1
                            Do Until RS.EOF
                                ' Each source row becomes one TEMP_科目 row through a single AddNew
                                ' call with parallel name and value arrays. Budget values are read
                                ' from 予算額1 to 予算額4 and stored as 予算_1 to 予算_4; every other amount
                                ' keeps its column name.
                                RS_SaveZandaka.AddNew(KamokuFields, _
                                                      New Object() {NewID, _
                                                                    RS.Fields("固定コード").Value, _
                                                                    RS.Fields("科目コード").Value, _
                                                                    RS.Fields("印刷科目名").Value, _
                                                                    RS.Fields("種別").Value, _
                                                                    RS.Fields("事業区分").Value, _
                                                                    RS.Fields("残高").Value, _
                                                                    RS.Fields("期首残高").Value, _
                                                                    RS.Fields("前年度残高").Value, _
                                                                    RS.Fields("前年度予算額").Value, _
                                                                    RS.Fields("予算額1").Value, _
                                                                    RS.Fields("予算額2").Value, _
                                                                    RS.Fields("予算額3").Value, _
                                                                    RS.Fields("予算額4").Value, _
                                                                    RS.Fields("前年度内部取引_99").Value, _
                                                                    RS.Fields("前年度内部取引_98").Value, _
                                                                    RS.Fields("前年度内部取引_97").Value, _
                                                                    RS.Fields("前年度内部取引_91").Value, _
                                                                    RS.Fields("未使用_00").Value, _
                                                                    RS.Fields("課税支出に係る特定収入_01").Value, _
                                                                    RS.Fields("使金不特定の特定収入_02").Value, _
                                                                    RS.Fields("特定収入以外の収入_03").Value, _
                                                                    RS.Fields("課税売上_11").Value, _
                                                                    RS.Fields("非課税売上_31").Value, _
                                                                    RS.Fields("課税売上に係る課税仕入_51").Value, _
                                                                    RS.Fields("非課税売上に係る課税仕入_61").Value, _
                                                                    RS.Fields("共通課税仕入_71").Value, _
                                                                    RS.Fields("課税支出外_81").Value, _
                                                                    RS.Fields("課税区分が未確定取引_90").Value, _
                                                                    RS.Fields("課税収入_111").Value, _
                                                                    RS.Fields("課税収入_112").Value, _
                                                                    RS.Fields("課税収入_113").Value, _
                                                                    RS.Fields("課税収入_114").Value, _
                                                                    RS.Fields("課税収入_115").Value, _
                                                                    RS.Fields("課税収入_116").Value, _
                                                                    RS.Fields("不課税_05").Value, _
                                                                    RS.Fields("執行予算額").Value, _
                                                                    RS.Fields("仮想予算額").Value, _
                                                                    RS.Fields("借方計").Value, _
                                                                    RS.Fields("貸方計").Value, _
                                                                    RS.Fields("借方累計").Value, _
                                                                    RS.Fields("貸方累計").Value, _
                                                                    RS.Fields("内部取引_99").Value, _
                                                                    RS.Fields("内部取引_98").Value, _
                                                                    RS.Fields("内部取引_97").Value, _
                                                                    RS.Fields("内部取引_91").Value, _
                                                                    RS.Fields("手動内部取引").Value, _
                                                                    RS.Fields("課税収入_1101").Value, _
                                                                    RS.Fields("課税収入_1102").Value, _
                                                                    RS.Fields("課税収入_1103").Value, _
                                                                    RS.Fields("課税収入_1111").Value, _
                                                                    RS.Fields("課税収入_1112").Value, _
                                                                    RS.Fields("課税収入_1113").Value, _
                                                                    RS.Fields("課税収入_1121").Value, _
                                                                    RS.Fields("課税収入_1122").Value, _
                                                                    RS.Fields("課税収入_1123").Value, _
                                                                    RS.Fields("課税収入_1131").Value, _
                                                                    RS.Fields("課税収入_1132").Value, _
                                                                    RS.Fields("課税収入_1133").Value, _
                                                                    RS.Fields("課税収入_1141").Value, _
                                                                    RS.Fields("課税収入_1142").Value, _
                                                                    RS.Fields("課税収入_1143").Value, _
                                                                    RS.Fields("課税収入_1151").Value, _
                                                                    RS.Fields("課税収入_1152").Value, _
                                                                    RS.Fields("課税収入_1153").Value, _
                                                                    RS.Fields("課税収入_1161").Value, _
                                                                    RS.Fields("課税収入_1162").Value, _
                                                                    RS.Fields("課税収入_1163").Value})
                                NewID = NewID + 1
                                RS.MoveNext()
                            Loop
                        Finally
                            RS_SaveZandaka.Close()
                        End Try
                    Catch ex As Exception
                        ' An error while copying rolls back the outer transaction, shows the
                        ' message and ends the run; the inner Finally has already closed the
                        ' TEMP_科目 recordset, and RS is closed on the way out.
                        DB.RollbackTrans()
                        MessageBox.Show(Me, ex.Message, "科目の生成", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End Try
                End If
            Finally
                RS.Close()
            End Try

            'ZaimuApp格納パスの取得
            ZaimuAppPath = GetSetting("netZaimu", "FILES", "APP_PATH", "C:\Program Files\netZaimu")

            Try
                Label1.Text = "科目の初期化中..."
                Label1.Refresh()

                Try
                    sql.Length = 0
                    sql.AppendLine("DELETE")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  M_科目")
                    sql.AppendLine("WHERE")
                    ' Jet gives AND higher precedence than OR, so the filter reads ((集計先コード <>
                    ' 90200 OR 固定コード is 90900, 90899 or 90898) AND 集計先コード is none of 10121, 10131,
                    ' 10151, 10171, 10191) OR 集計先コード IS NULL. Kept: rows with one of those five
                    ' 集計先コード, and rows with 集計先コード 90200 whose 固定コード is not one of the three.
                    ' Example: 集計先コード 90200 with 固定コード 90100 stays, with 固定コード 90900 it is
                    ' deleted, and a Null 集計先コード is always deleted.
                    sql.AppendLine("  (集計先コード <> " & 90200 & "    OR 固定コード = " & 90900 & "    OR 固定コード = " & 90899 & "    OR 固定コード = " & 90898 & "  )")
                    sql.AppendLine("  AND 集計先コード <> " & 10121)
                    sql.AppendLine("  AND 集計先コード <> " & 10131)
                    sql.AppendLine("  AND 集計先コード <> " & 10151)
                    sql.AppendLine("  AND 集計先コード <> " & 10171)
                    sql.AppendLine("  AND 集計先コード <> " & 10191)
                    sql.AppendLine("  OR 集計先コード IS NULL")
                    ' The five 集計先コード values kept here are the same ones CheckKamokuLeave skips
                    ' when reading the CSV, so those accounts survive from before instead of being
                    ' added again, and SetOyaRecord later finds them by the same values.
                    DB.Execute(sql.ToString)

                    '科目金額テーブルのクエリー定義
                    sql.Length = 0
                    ' Prepared delete of one amount row by key. The two parameters are appended in
                    ' the order their placeholders appear in the SQL, because the Jet provider
                    ' binds them by position rather than by name.
                    sql.AppendLine("DELETE")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  M_科目金額")
                    sql.AppendLine("WHERE")
                    sql.AppendLine("  固定コード = @固定コード")
                    sql.AppendLine("  AND 事業区分 = @事業区分")

                    cmd = New ADODB.Command
                    cmd.ActiveConnection = DB
                    cmd.CommandText = sql.ToString

                    cmd.Parameters.Append(cmd.CreateParameter("@固定コード", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput))
                    cmd.Parameters.Append(cmd.CreateParameter("@事業区分", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput))

                    '科目テーブルのクエリー定義
                    sql.Length = 0
                    sql.AppendLine("SELECT")
                    sql.AppendLine("  *")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  M_科目")
                    ' Client-side keyset cursor over the accounts that survived the delete; here
                    ' it only decides which clean-up applies below. Optimize builds a client-side
                    ' index on the two key fields.
                    RS_Kamoku = New ADODB.Recordset
                    RS_Kamoku.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    RS_Kamoku.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
                    RS_Kamoku.Fields("固定コード").Properties("Optimize").Value = True
                    RS_Kamoku.Fields("事業区分").Properties("Optimize").Value = True

                    Try
                        ' If any account rows remain, only orphaned amount rows are deleted: the
                        ' LEFT JOIN with M_科目.固定コード IS NULL selects M_科目金額 rows with no account of
                        ' the same 固定コード and 事業区分. If no account remains, every amount row is
                        ' removed in one statement.
                        If RS_Kamoku.EOF = False Then

                            sql.Length = 0
                            sql.AppendLine("SELECT")
                            sql.AppendLine("  M_科目金額.*,")
                            sql.AppendLine("  M_科目.固定コード AS 科目固定コード")
                            sql.AppendLine("FROM")
                            sql.AppendLine("  M_科目金額")
                            sql.AppendLine("  LEFT JOIN M_科目 ON (M_科目金額.固定コード = M_科目.固定コード AND M_科目金額.事業区分 = M_科目.事業区分)")
                            sql.AppendLine("WHERE")
                            sql.AppendLine("  M_科目.固定コード IS NULL")
                            ' A client-side recordset holds its fetched rows locally, so the loop
                            ' walks the cached orphan list while the command deletes the matching
                            ' rows in the table.
                            RS = New ADODB.Recordset
                            RS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            RS.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
                            Try
                                '科目に存在しない科目金額テーブルの値の削除
                                Do Until RS.EOF
                                    ' A Null key is sent as 0, so the delete then targets rows
                                    ' whose key is 0; a pair such as 固定コード 500 with 事業区分 2 deletes
                                    ' exactly that amount row.
                                    cmd.Parameters("@固定コード").Value = If(IsDBNull(RS.Fields("固定コード").Value), 0, RS.Fields("固定コード").Value)
                                    cmd.Parameters("@事業区分").Value = If(IsDBNull(RS.Fields("事業区分").Value), 0, RS.Fields("事業区分").Value)
                                    cmd.Execute()
                                    RS.MoveNext()
                                Loop
                            Finally
                                RS.Close()
                            End Try
                        Else
                            '科目金額テーブルのクリア
                            sql.Length = 0
                            sql.AppendLine("DELETE")
                            sql.AppendLine("FROM")
                            sql.AppendLine("  M_科目金額")
                            DB.Execute(sql.ToString)
                        End If
                    Finally
                        RS_Kamoku.Close()
                    End Try

                Catch ex As Exception
                    DB.RollbackTrans()
                    MessageBox.Show(Me, ex.Message, "科目の生成", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try

                Label1.Text = "科目再生成中..."
                Label1.Refresh()

                ' Opens the temp copy through the Jet text driver; the recordset and its
                ' connection stay open across all category calls to AddRecord and are closed in
                ' the Finally below.
                RS_CSV = OpenCsvKamoku()
                Try
                    If RS_CSV Is Nothing Then
                        MessageBox.Show(Me, "KamokuDataの取得に失敗しました。", "科目の生成", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' Moving to the end and back makes the keyset cursor fetch every row, so
                    ' RecordCount is the real line count; AddRecord uses it as its progress bar
                    ' range.
                    RS_CSV.MoveLast()
                    RS_CSV.MoveFirst()

                    RecordCount_CSV = RS_CSV.RecordCount

                    '----------------------------------------------------------------------
                    '作成する経理区分の一覧の作成
                    '----------------------------------------------------------------------

                    KeiriKubunList.Clear()

                    ' Each row of M_施設経理区分, in Code order, is one category to load: Code becomes
                    ' the 事業区分 of the new rows and 経理区分 their 経理区分. The same categories are kept
                    ' in KeiriKubunList for the recalculation loop after the commit.
                    sql.Length = 0
                    sql.AppendLine("SELECT")
                    sql.AppendLine("  *")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  M_施設経理区分")
                    sql.AppendLine("ORDER BY")
                    sql.AppendLine("  Code")
                    RS = New ADODB.Recordset
                    RS.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockPessimistic)
                    Try
                        Do Until RS.EOF
                            KeiriKubun.Code = CType(RS.Fields("Code").Value, Integer)
                            KeiriKubun.Name = RS.Fields("区分名").Value.ToString
                            ' KeiriKubun is a structure, so Add stores a boxed copy and refilling
                            ' the variable on the next row does not change entries already in the
                            ' list.
                            KeiriKubunList.Add(KeiriKubun)

                            Label1.Text = KeiriKubun.Name & " 作成中．．．"
                            Label1.Refresh()

                            Try
                                ' Loads the whole CSV once per category. For example, 3 categories
                                ' and a CSV of 200 lines of which 5 are skipped add 585 rows to
                                ' M_科目 and 585 to M_科目金額, each category's set under its own 事業区分.
                                ret = AddRecord(SourceKamoku, RS_CSV, RecordCount_CSV, CType(RS.Fields("経理区分").Value, Integer), CType(RS.Fields("Code").Value, Integer))
                                If ret Then
                                    ' テーブル追加済み is set on the category row and saved before moving
                                    ' on; MoveNext only happens on success, since a False result
                                    ' ends the run.
                                    RS.Fields("テーブル追加済み").Value = True
                                    RS.Update(Type.Missing, Type.Missing)
                                    RS.MoveNext()
                                Else
                                    ' AddRecord has already shown the failing line, so the
                                    ' rollback here adds no message of its own.
                                    DB.RollbackTrans()
                                    Exit Sub
                                End If
                            Catch ex As Exception
                                DB.RollbackTrans()
                                MessageBox.Show(Me, ex.Message, "科目の生成", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End Try
                        Loop
                    Finally
                        RS.Close()
                    End Try
                Finally
                    ' The CSV connection is taken from the recordset before it is closed, because
                    ' OpenCsvKamoku leaves both open and only this Finally closes them.
                    Dim cnCsv As ADODB.Connection = RS_CSV.ActiveConnection
                    RS_CSV.Close()
                    cnCsv.Close()
                End Try

                Label1.Text = "後処理１実行中..."
                Label1.Refresh()

            Catch ex As Exception
                ' Handler for the whole load phase: rolls back, resets the button, cursor and
                ' label, and jumps the progress bar to its maximum before reporting the error.
                DB.RollbackTrans()
                comStart.Enabled = True
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                Label1.Text = ""
                ProgressBar1.Value = ProgressBar1.Maximum
                MessageBox.Show(Me, ex.Message, "科目の生成", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            ' ret is True only after AddRecord has run for at least one category, since any False
            ' result exits earlier; with no rows in M_施設経理区分 it keeps its default False and the
            ' restore, commit and recalculation are all skipped.
            If ret Then

                Label1.Text = "残高，予算の復旧中..."
                Label1.Refresh()

                Try
                    ' Copies the saved amounts from TEMP_科目 back onto the new M_科目金額 rows, still
                    ' inside the outer transaction, so a failure here also undoes the reload.
                    ZandakaRestore()
                Catch ex As Exception
                    DB.RollbackTrans()
                    MessageBox.Show(Me, ex.Message, "科目の生成", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try

                '  その他の処理
                Dim CurrentKamokuData As String
                Dim KamokuLow As String

                'ZaimuApp格納パスの権限設定　ZaimuAppPath
                ClassAuthority.FileSecurityFull(ZaimuAppPath)

                ' Reference copy of the CSV under the application folder; wkKamoku.dat in the same
                ' folder is the staging name used while replacing it.
                CurrentKamokuData = ZaimuAppPath & "\会計基準_Data\KamokuData.txt"

                KamokuLow = ZaimuAppPath & "\会計基準_Data\wkKamoku.dat"

                ' The reference copy is refreshed only when the source is in another folder; a
                ' source already in 会計基準_Data is left alone, which also avoids copying the file
                ' onto itself. The folder paths are compared as plain strings.
                If Not System.IO.Path.GetDirectoryName(SourceKamoku) = System.IO.Path.GetDirectoryName(CurrentKamokuData) Then
                    If System.IO.File.Exists(KamokuLow) Then
                        System.IO.File.Delete(KamokuLow)
                    End If

                    If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(CurrentKamokuData)) = False Then
                        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(CurrentKamokuData))
                    End If

                    ' Copying to the staging name first means the existing reference file is
                    ' deleted only once a full copy exists; File.Move fails when the target is
                    ' present, hence the delete just before it.
                    System.IO.File.Copy(SourceKamoku, KamokuLow)

                    If System.IO.File.Exists(CurrentKamokuData) = True Then
                        System.IO.File.Delete(CurrentKamokuData)
                    End If
                    System.IO.File.Move(KamokuLow, CurrentKamokuData)
                End If

                ' SetOyaRecord opens its own transaction nested in the outer one and handles its
                ' own errors, so execution reaches the commit even if it fails.
                SetOyaRecord()
                ModuleKamokuBase.SetKamokuData(SourceKamoku)

                ' Commits the regenerated accounts and restored amounts; from here on a
                ' recalculation failure no longer undoes the reload.
                DB.CommitTrans()
                NewMssgEtxt = "科目生成は正常に完了しました。" & vbCr & vbLf & "再計算を開始します..."
                MessageBox.Show(Me, NewMssgEtxt, "科目の生成", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' These four run after the commit and outside any transaction begun in this
                ' method.
                CreateZandakaBS()
                CreateZandakaCS()
                CreateZandakaPL()
                CreateZandakaSagaku()
                ' Recalculation runs once per category collected during the load, each with a
                ' fresh Command whose four currency parameters are appended in the order they
                ' appear in the UPDATE; the command is handed to ZandakaEdit together with the
                ' category.
                For Each KeiriKubun In KeiriKubunList
                    sql.Length = 0
                    sql.AppendLine("UPDATE M_科目金額 SET")
                    sql.AppendLine("  期首残高 = @期首残高,")
                    sql.AppendLine("  前年度内部取引_99 = @前年度内部取引_99,")
                    sql.AppendLine("  前年度内部取引_98 = @前年度内部取引_98,")
                    sql.AppendLine("  前年度内部取引_97 = @前年度内部取引_97")
                    sql.AppendLine("WHERE")
                    sql.AppendLine("  固定コード = @固定コード")
                    sql.AppendLine("  AND 事業区分 = @事業区分")

                    cmd = New ADODB.Command
                    cmd.ActiveConnection = DB
                    cmd.CommandText = sql.ToString
                    prm = cmd.CreateParameter("@期首残高", ADODB.DataTypeEnum.adCurrency, ADODB.ParameterDirectionEnum.adParamInput)
                    cmd.Parameters.Append(prm)
                    prm = cmd.CreateParameter("@前年度内部取引_99", ADODB.DataTypeEnum.adCurrency, ADODB.ParameterDirectionEnum.adParamInput)
                    cmd.Parameters.Append(prm)
                    prm = cmd.CreateParameter("@前年度内部取引_98", ADODB.DataTypeEnum.adCurrency, ADODB.ParameterDirectionEnum.adParamInput)
                    cmd.Parameters.Append(prm)
                    prm = cmd.CreateParameter("@前年度内部取引_97", ADODB.DataTypeEnum.adCurrency, ADODB.ParameterDirectionEnum.adParamInput)
                    cmd.Parameters.Append(prm)

                    ' One transaction per category: an error rolls back only this category,
                    ' categories already finished stay committed, and the remaining ones are not
                    ' processed.
                    DB.BeginTrans()

                    Try
                        Label1.Text = "期首の再計算中..."
                        ZandakaEdit(cmd, KeiriKubun, ProgressBar1, Label1)

                        Label1.Text = "残高の再計算中..."
                        Label1.Refresh()
                        ' BusinessType is set to this category's Code before ReCalculation runs,
                        ' so the shared value follows the loop.
                        BusinessType = KeiriKubun.Code
                        ReCalculation(ProgressBar1, Label1)
                        DB.CommitTrans()
                    Catch ex As Exception
                        DB.RollbackTrans()
                        NewMssgEtxt = "再計算の実行中にエラーが発生しました。" & vbCrLf & "サービス区分：" & KeiriKubun.Name & vbCr & vbLf & ex.Message
                        MessageBox.Show(Me, NewMssgEtxt, "再計算", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End Try

                Next
                MessageBox.Show(Me, "科目書換は正常に終了しました。", "科目の生成", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Finally
            ' Runs on every exit from the Try, including the Exit Sub paths after a rollback:
            ' controls and cursor are restored and DB is closed, so the next click reconnects from
            ' txtDataPath.
            comStart.Enabled = True
            comClose.Enabled = True
            MainMenu1.Enabled = True
            comSearch.Enabled = True
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            Label1.Text = ""

            DB.Close()
            ProgressBar1.Value = 0
        End Try

    End Sub

    '------------------------------------------
    '親レコードデータの作成
    '------------------------------------------
    Private Sub SetOyaRecord()
        ' Sets 親レコード on the accounts the listed 集計先コード values point to. Each M_科目 row whose 集計先コード
        ' is one of the five values marks the account whose 固定コード equals that 集計先コード in the same
        ' 事業区分; if no such row exists, the five values are marked as 固定コード in every 事業区分. Errors
        ' are shown and rolled back here, not passed to the caller.
        DB.BeginTrans()
        Try
            Dim sql As New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_科目")
            sql.AppendLine("WHERE")
            sql.AppendLine("  集計先コード = " & 10121)
            sql.AppendLine("  OR 集計先コード = " & 10131)
            sql.AppendLine("  OR 集計先コード = " & 10151)
            sql.AppendLine("  OR 集計先コード = " & 10171)
            sql.AppendLine("  OR 集計先コード = " & 10191)

            Dim RS As New ADODB.Recordset
            ' Forward-only read-only cursor; UpdateMKamoku writes through separate statements, so
            ' this recordset is never edited.
            RS.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If RS.EOF = False Then
                    Do Until RS.EOF
                        ' With Option Strict Off the field values are converted to Integer for the
                        ' call. Example: a row with 集計先コード 10131 and 事業区分 2 marks the account
                        ' 固定コード 10131, 事業区分 2, unless it is already marked.
                        UpdateMKamoku(RS.Fields("集計先コード").Value, RS.Fields("事業区分").Value)
                        RS.MoveNext()
                    Loop
                Else
                    ' Fallback when no row refers to the five values: marks those 固定コード directly,
                    ' whatever their 事業区分.
                    UpdateMKamoku()
                End If
            Finally
                RS.Close()
            End Try

            DB.CommitTrans()

        Catch ex As Exception
            ' The message is shown before the rollback and nothing is rethrown, so comStart_Click
            ' goes on to commit the outer transaction.
            MessageBox.Show(Me, ex.Message, "科目の生成", MessageBoxButtons.OK, MessageBoxIcon.Error)
            DB.RollbackTrans()
        End Try
    End Sub


    ''' <summary>
    ''' Returns True when an account with this 固定コード and 事業区分 already has 親レコード set, False when the
    ''' row is missing or the flag is off. The integer arguments are concatenated into the SQL,
    ''' where numbers need no quoting.
    ''' </summary>
    Private Function IsMKmOyaRcrd(ByVal koteiCode As Integer, ByVal jigyoKbn As Integer) As Boolean

        Dim RS As ADODB.Recordset
        Dim ret As Boolean = False
        Dim SQLstr As New System.Text.StringBuilder

        SQLstr.AppendLine("SELECT")
        SQLstr.AppendLine("  *")
        SQLstr.AppendLine("FROM")
        SQLstr.AppendLine("  M_科目")
        SQLstr.AppendLine("WHERE")
        SQLstr.AppendLine("  固定コード = " & koteiCode)
        SQLstr.AppendLine("  AND 事業区分 = " & jigyoKbn)
        SQLstr.AppendLine("  AND 親レコード = True")
        RS = New ADODB.Recordset
        RS.Open(SQLstr.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If RS.EOF = False Then
                ret = True
            End If
        Finally
            RS.Close()
        End Try
        Return ret
    End Function


    ''' <summary>
    ''' Sets 親レコード only when IsMKmOyaRcrd reports it unset; the second argument is matched against
    ''' 事業区分. When no row has the key, the UPDATE changes nothing.
    ''' </summary>
    Private Sub UpdateMKamoku(ByVal koteiCode As Integer, ByVal KeiriKubun As Integer)
        If Not IsMKmOyaRcrd(koteiCode, KeiriKubun) Then
            '親レコードがない場合には設定する
            Dim sql As New System.Text.StringBuilder
            sql.AppendLine("UPDATE M_科目 SET")
            sql.AppendLine("  親レコード = True")
            sql.AppendLine("WHERE")
            sql.AppendLine("  固定コード = " & koteiCode)
            sql.AppendLine("  AND 事業区分 = " & KeiriKubun)

            DB.Execute(sql.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Overload without arguments: marks every account whose 固定コード is one of the five values, in
    ''' any 事業区分, without checking the flag first.
    ''' </summary>
    Private Sub UpdateMKamoku()
        Dim sql As New System.Text.StringBuilder
        sql.AppendLine("UPDATE M_科目 SET")
        sql.AppendLine("  親レコード = True")
        sql.AppendLine("WHERE")
        sql.AppendLine("  固定コード = " & 10121)
        sql.AppendLine("  OR 固定コード = " & 10131)
        sql.AppendLine("  OR 固定コード = " & 10151)
        sql.AppendLine("  OR 固定コード = " & 10171)
        sql.AppendLine("  OR 固定コード = " & 10191)

        DB.Execute(sql.ToString)
    End Sub

    ''' <summary>
    ''' 残高復旧
    ''' </summary>
    ''' <remarks>新旧科目とのすり合わせ</remarks>
    Private Sub ZandakaRestore()
        Dim RS_Kamoku As ADODB.Recordset
        Dim RS_Kin As ADODB.Recordset
        Dim sql As New System.Text.StringBuilder

        ' Old and new accounts are matched by 固定コード and 事業区分 only, so an account keeps its amounts
        ' when both stay the same in the CSV even if its ID or other fields change. New amount
        ' rows with no saved match keep what AddRecord gave them, and saved rows whose account is
        ' gone are not copied anywhere.
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Try
            '-------------------------------------------------------------------------------
            '残高復旧テーブルのクエリー定義（固定コードの昇順）
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("  TEMP_科目")
            sql.AppendLine("ORDER BY")
            sql.AppendLine("  TEMP_科目.固定コード")
            RS_Kamoku = New ADODB.Recordset
            ' Client-side keyset cursor so Filter can be reapplied for every amount row; Optimize
            ' builds local indexes on the two fields used in each filter.
            RS_Kamoku.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            RS_Kamoku.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            RS_Kamoku.Fields("固定コード").Properties("Optimize").Value = True
            RS_Kamoku.Fields("事業区分").Properties("Optimize").Value = True

            '-------------------------------------------------------------------------------
            '科目金額テーブルのクエリー定義（固定コードの昇順）
            sql.Length = 0
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_科目金額")
            sql.AppendLine("ORDER BY")
            sql.AppendLine("  M_科目金額.固定コード")
            RS_Kin = New ADODB.Recordset
            ' Keyset cursor with pessimistic locking over M_科目金額, which is updated row by row as
            ' the loop walks it.
            RS_Kin.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
            Try
                If RS_Kin.EOF = False Then

                    '科目金額表の最後に移動
                    RS_Kin.MoveLast()
                    RS_Kin.MoveFirst()

                    'プログレスバーの設定
                    With ProgressBar1
                        .Minimum = 0
                        .Value = 0
                        .Maximum = RS_Kin.RecordCount + 1
                    End With

                    Do
                        ' Each pass replaces the filter with the key of the current amount row.
                        ' EOF right after filtering means no saved row has that key; when several
                        ' match, the first is used. Example: an amount row with 固定コード 5100 and
                        ' 事業区分 1 receives the saved amounts of TEMP_科目's row with the same pair.
                        RS_Kamoku.Filter = "固定コード = " & RS_Kin.Fields("固定コード").Value.ToString & _
                            " AND 事業区分 = " & RS_Kin.Fields("事業区分").Value.ToString
                        If RS_Kamoku.EOF = False Then
                            '隠し残高以外の項目をＯＬＤテーブルから新規レコードに写す
                            RS_Kin.Update(FieldZandakaList, New Object() {RS_Kamoku.Fields("残高").Value, _
                           RS_Kamoku.Fields("期首残高").Value, _
                           RS_Kamoku.Fields("前年度残高").Value, _
                           RS_Kamoku.Fields("前年度予算額").Value, _
                           RS_Kamoku.Fields("予算_1").Value, _
                           RS_Kamoku.Fields("予算_2").Value, _
                           RS_Kamoku.Fields("予算_3").Value, _
                           RS_Kamoku.Fields("予算_4").Value, _
                           RS_Kamoku.Fields("前年度内部取引_99").Value, _
                           RS_Kamoku.Fields("前年度内部取引_98").Value, _
                           RS_Kamoku.Fields("前年度内部取引_97").Value, _
                           RS_Kamoku.Fields("前年度内部取引_91").Value, _
                           RS_Kamoku.Fields("未使用_00").Value, _
                           RS_Kamoku.Fields("課税支出に係る特定収入_01").Value, _
                           RS_Kamoku.Fields("使金不特定の特定収入_02").Value, _
                           RS_Kamoku.Fields("特定収入以外の収入_03").Value, _
                           RS_Kamoku.Fields("課税売上_11").Value, _
                           RS_Kamoku.Fields("非課税売上_31").Value, _
                           RS_Kamoku.Fields("課税売上に係る課税仕入_51").Value, _
                           RS_Kamoku.Fields("非課税売上に係る課税仕入_61").Value, _
                           RS_Kamoku.Fields("共通課税仕入_71").Value, _
                           RS_Kamoku.Fields("課税支出外_81").Value, _
                           RS_Kamoku.Fields("課税区分が未確定取引_90").Value, _
                           RS_Kamoku.Fields("課税収入_111").Value, _
                           RS_Kamoku.Fields("課税収入_112").Value, _
                           RS_Kamoku.Fields("課税収入_113").Value, _
                           RS_Kamoku.Fields("課税収入_114").Value, _
                           RS_Kamoku.Fields("課税収入_115").Value, _
                           RS_Kamoku.Fields("課税収入_116").Value, _
                           RS_Kamoku.Fields("不課税_05").Value, _
                           RS_Kamoku.Fields("執行予算額").Value, _
                           RS_Kamoku.Fields("仮想予算額").Value, _
                           RS_Kamoku.Fields("借方計").Value, _
                           RS_Kamoku.Fields("貸方計").Value, _
                           RS_Kamoku.Fields("借方累計").Value, _
                           RS_Kamoku.Fields("貸方累計").Value, _
                           RS_Kamoku.Fields("内部取引_99").Value, _
                           RS_Kamoku.Fields("内部取引_98").Value, _
                           RS_Kamoku.Fields("内部取引_97").Value, _
                           RS_Kamoku.Fields("内部取引_91").Value, _
                           RS_Kamoku.Fields("手動内部取引").Value, _
                           RS_Kamoku.Fields("課税収入_1101").Value, _
                           RS_Kamoku.Fields("課税収入_1102").Value, _
                           RS_Kamoku.Fields("課税収入_1103").Value, _
                           RS_Kamoku.Fields("課税収入_1111").Value, _
                           RS_Kamoku.Fields("課税収入_1112").Value, _
                           RS_Kamoku.Fields("課税収入_1113").Value, _
                           RS_Kamoku.Fields("課税収入_1121").Value, _
                           RS_Kamoku.Fields("課税収入_1122").Value, _
                           RS_Kamoku.Fields("課税収入_1123").Value, _
                           RS_Kamoku.Fields("課税収入_1131").Value, _
                           RS_Kamoku.Fields("課税収入_1132").Value, _
                           RS_Kamoku.Fields("課税収入_1133").Value, _
                           RS_Kamoku.Fields("課税収入_1141").Value, _
                           RS_Kamoku.Fields("課税収入_1142").Value, _
                           RS_Kamoku.Fields("課税収入_1143").Value, _
                           RS_Kamoku.Fields("課税収入_1151").Value, _
                           RS_Kamoku.Fields("課税収入_1152").Value, _
                           RS_Kamoku.Fields("課税収入_1153").Value, _
                           RS_Kamoku.Fields("課税収入_1161").Value, _
                           RS_Kamoku.Fields("課税収入_1162").Value, _
                           RS_Kamoku.Fields("課税収入_1163").Value})
                        End If

                        ' The progress bar moves only while below Maximum, so rows beyond the
                        ' counted total cannot push Value past it.
                        RS_Kin.MoveNext()
                        If ProgressBar1.Value < ProgressBar1.Maximum Then
                            SetProgressBarValue(ProgressBar1, ProgressBar1.Value + 1)
                        End If
                    Loop Until RS_Kin.EOF
                End If
            Finally
                ' Both recordsets are closed even when a filter or update fails; the exception
                ' then reaches comStart_Click, which rolls back.
                RS_Kamoku.Close()
                RS_Kin.Close()
            End Try

            Label1.Text = ""
            Label1.Refresh()
            ProgressBar1.Value = 0

        Finally
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Reads KamokuData.txt from tempFolder through the Jet text driver. Returns Nothing when the
    ''' folder or file cannot be opened. On success the connection is not closed here; it stays open
    ''' while the recordset is in use.
    ''' </summary>
    Private Function OpenCsvKamoku() As ADODB.Recordset

        '----------------------------------------------------------------
        'KamokuDataテキストファイルからRecordsetの作成
        '----------------------------------------------------------------

        Dim wk_RS As ADODB.Recordset = Nothing
        Dim cnCsv As New ADODB.Connection
        Dim sql As New System.Text.StringBuilder

        ' Jet opens a folder as a text database: Data Source is tempFolder, each file in it is a
        ' table, HDR=YES takes column names from the first line, and FMT=Delimited reads
        ' comma-separated values unless a Schema.ini there says otherwise.
        cnCsv.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & tempFolder & ";Extended Properties=""Text;HDR=YES;FMT=Delimited"""
        Try
            cnCsv.Open()
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("KamokuData.txt")

            wk_RS = New ADODB.Recordset
            ' A keyset cursor allows the MoveLast, MoveFirst and RecordCount the caller needs, and
            ' the rewind at the start of every AddRecord call.
            wk_RS.Open(sql.ToString, cnCsv, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Catch ex As Exception
            ' On failure the connection is closed here because the caller only gets Nothing and
            ' cannot reach it.
            If cnCsv.State <> ADODB.ObjectStateEnum.adStateClosed Then cnCsv.Close()
            Return Nothing
        End Try

        Return wk_RS

    End Function


    ''' <summary>
    ''' Appends one category's accounts from the shared CSV recordset. Each CSV row that
    ''' CheckKamokuLeave does not skip produces an M_科目 row with KeiriType as 経理区分 and B_Code as
    ''' 事業区分, plus an M_科目金額 row holding only ID, 固定コード and 事業区分. Returns True once the whole file
    ''' is read; on the first failing row it shows the line and returns False.
    ''' </summary>
    Private Function AddRecord(ByVal SourceKamoku As String, ByVal RS_CSV As ADODB.Recordset, ByVal CsvLineCount As Integer, ByVal KeiriType As Integer, ByVal B_Code As Integer) As Boolean
        '---------------------------------------------------------------
        'KamokuDataのデータベースへの追加処理
        '
        'SourceKamoku　＝　KamokuData.txtの場所
        '---------------------------------------------------------------

        Dim ChangeMdb As Boolean = False
        Dim wkTempFolder As String = tempFolder
        Dim RS_Kamoku As ADODB.Recordset
        Dim RS_Kin As ADODB.Recordset
        Dim sql As New System.Text.StringBuilder

        '-------------------------------------------------------------------------------
        'M_科目テーブルのクエリー定義
        sql.AppendLine("SELECT * FROM M_科目")
        RS_Kamoku = New ADODB.Recordset
        ' Keyset pessimistic cursor on the whole account table, used here only for AddNew.
        RS_Kamoku.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

        '-------------------------------------------------------------------------------
        '科目金額テーブルのクエリー定義
        sql.Length = 0
        sql.AppendLine("SELECT * FROM M_科目金額")
        RS_Kin = New ADODB.Recordset
        ' Forward-only cursor on the amount table, likewise used only to append rows.
        RS_Kin.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockPessimistic)

        Dim i As Integer
        Dim NewID As Integer

        ' IDs continue after the value GetMaxID returns for M_科目, and the account row and its amount
        ' row get the same ID. NewID also advances on skipped lines, so IDs can have gaps: 100
        ' lines with 3 skipped use up 100 IDs for 97 rows.
        NewID = GetMaxID("M_科目", "ID")

        ' The CSV recordset is shared by every category call, so it is rewound here; without this
        ' the second category would start at EOF and add nothing.
        RS_CSV.MoveFirst()

        Try
            ' An empty CSV adds nothing and still returns True.
            If RS_CSV.EOF = False Then

                With ProgressBar1
                    .Minimum = 0
                    ' The range is line count plus 1, so the bar, set to i on each line, stops
                    ' just short of the end before it is reset to 0.
                    .Maximum = CsvLineCount + 1
                    .Value = 0
                End With

                NewID = NewID + 1
                i = 1

                Try
                    Do Until RS_CSV.EOF = True

                        ' A True result skips the line for both tables; CheckKamokuLeave holds the
                        ' rules.
                        If CheckKamokuLeave(RS_CSV.Fields("固定コード").Value, RS_CSV.Fields("集計先コード").Value) = False Then
                            ' The amount row is added before the account row; both carry the same
                            ' NewID and 固定コード, and B_Code as 事業区分, the pair ZandakaRestore later
                            ' matches on.
                            RS_Kin.AddNew(KamokuKingakuFieldList, _
                                         New Object() {NewID, RS_CSV.Fields("固定コード").Value, B_Code})

                            ' Values follow KamokuFieldList position by position. KeiriType and
                            ' B_Code take the place of the CSV's own 経理区分 and 事業区分 columns, and
                            ' the three tax class columns fall back to 0 when the CSV value is not
                            ' numeric, such as an empty cell.
                            RS_Kamoku.AddNew(KamokuFieldList, _
                                         New Object() {NewID, RS_CSV.Fields("固定コード").Value, RS_CSV.Fields("科目コード").Value, _
                                         RS_CSV.Fields("表示コード").Value, RS_CSV.Fields("フリガナ").Value, _
                                         RS_CSV.Fields("科目名").Value, RS_CSV.Fields("印刷科目名").Value, RS_CSV.Fields("種別").Value, _
                                         KeiriType, _
                                         B_Code, _
                                         RS_CSV.Fields("印刷科目").Value, RS_CSV.Fields("表示区分").Value, _
                                         RS_CSV.Fields("処理区分").Value, RS_CSV.Fields("借貸区分").Value, IIf(IsNumeric(RS_CSV.Fields("消費税区分").Value), RS_CSV.Fields("消費税区分").Value, 0), _
                                         RS_CSV.Fields("集計先コード").Value, RS_CSV.Fields("収支集計先コード").Value, RS_CSV.Fields("事業集計先コード").Value, RS_CSV.Fields("分類コード").Value, _
                                         RS_CSV.Fields("変更不可").Value, RS_CSV.Fields("補助科目設定").Value, RS_CSV.Fields("補助科目設定不可").Value, _
                                         RS_CSV.Fields("部門設定").Value, _
                                         RS_CSV.Fields("使用").Value, _
                                         RS_CSV.Fields("改ページ").Value, RS_CSV.Fields("税率").Value, RS_CSV.Fields("レベル").Value, _
                                         RS_CSV.Fields("親レコード").Value, RS_CSV.Fields("月次貸借対照_集計先").Value, RS_CSV.Fields("月次収支_集計先").Value, RS_CSV.Fields("月次事業_集計先").Value, _
                                         RS_CSV.Fields("月次試算表_集計先").Value, RS_CSV.Fields("資金日計表_集計先").Value, RS_CSV.Fields("基準科目").Value, _
                                         IIf(IsNumeric(RS_CSV.Fields("本則消費税区分").Value), RS_CSV.Fields("本則消費税区分").Value, 0), _
                                         IIf(IsNumeric(RS_CSV.Fields("簡易消費税区分").Value), RS_CSV.Fields("簡易消費税区分").Value, 0), _
                                         RS_CSV.Fields("就労フラグ1").Value, RS_CSV.Fields("就労フラグ2").Value})
                        End If

                        'プログレスバーのステータスを上げる
                        If ProgressBar1.Value < ProgressBar1.Maximum Then
                            SetProgressBarValue(ProgressBar1, i)
                        End If
                        ' NewID and i advance for every CSV line, added or skipped; i is the
                        ' 1-based line number reported on error.
                        NewID = NewID + 1
                        i = i + 1
                        RS_CSV.MoveNext()
                    Loop
                    ProgressBar1.Value = 0
                Catch ex As Exception
                    ' ChangeMdb is set only on this failure path, and the Finally then skips
                    ' closing RS_Kamoku and RS_Kin.
                    ChangeMdb = True
                    ' The message names line number i and the 固定コード and 科目名 of the current CSV
                    ' row; Chr(&HA) & Chr(&HD) is a line feed followed by a carriage return.
                    MessageBox.Show(Me, "行番号=" & i & vbCrLf & "固定コード=" & RS_CSV.Fields("固定コード").Value & ", " & RS_CSV.Fields("科目名").Value & " 付近にエラーが見つかりました。" & Chr(&HA) & Chr(&HD) & "処理を中断します。", "科目の生成", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End Try
            End If
        Finally
            '以降の処理を行うためには、dbをクローズする事は出来ない
            If Not ChangeMdb Then
                RS_Kamoku.Close()
                RS_Kin.Close()
            End If
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Returns True when a CSV line must not be loaded. Both arguments arrive as raw field values;
    ''' CInt rounds a numeric non-integer, so a 集計先コード of 10131.0 still counts as 10131.
    ''' </summary>
    Private Function CheckKamokuLeave(ByVal KoteiCode As Object, ByVal SyukeiCode As Object) As Boolean

        '集計コードが存在する場合
        '固定コード(Debug)を作成しない
        'キャッシュバンク借入金
        '資金調達収支
        '資金運用収支

        Dim ret As Boolean = False

        If IsNumeric(SyukeiCode) = True Then
            ' A row is skipped only when 集計先コード is numeric and either code is 90399, or when
            ' 集計先コード is 10121, 10131, 10151, 10171 or 10191. A Null or non-numeric 集計先コード always
            ' lets the row be added. For example, 固定コード 90399 with 集計先コード 0 is skipped, while the
            ' same code with an empty 集計先コード is added.
            If CInt(KoteiCode) = 90399 OrElse CInt(SyukeiCode) = 90399 Then
                ret = True
            ElseIf CInt(SyukeiCode) = 10121 OrElse CInt(SyukeiCode) = 10131 OrElse CInt(SyukeiCode) = 10151 OrElse CInt(SyukeiCode) = 10171 OrElse CInt(SyukeiCode) = 10191 Then
                ret = True
            End If
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Creates the form-wide connection object, which stays closed until comStart_Click opens it,
    ''' and fills the default paths. With the DATA_FOLDER setting holding folder F the database path
    ''' is F\DB_KAIKEI.MDB; with no value it is DB_KAIKEI.MDB next to the executable.
    ''' LabelKamokuData starts as the desktop marker that comStart_Click maps to the desktop folder.
    ''' </summary>
    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim SelectPath As String = ""

        DB = New ADODB.Connection
        Label1.Text = ""

        With ProgressBar1
            .Minimum = 0
            .Value = 0
        End With

        mdbName = GetSetting("netZaimu", "FILES", "DATA_FOLDER", "")

        mdbName = If(mdbName <> "", mdbName & "\DB_KAIKEI.MDB", IO.Path.GetDirectoryName(Windows.Forms.Application.ExecutablePath) & "\DB_KAIKEI.MDB")
        LabelKamokuData.Text = "デスクトップ"
        txtDataPath.Text = mdbName

    End Sub

    Public Sub Menu_File_End_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Menu_File_End.Click
        '終了
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes DB if a run left it open; comStart_Click normally closes it in its own Finally.
    ''' </summary>
    Private Sub Form1_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'データベース接続の開放
        If DB.State = ADODB.ObjectStateEnum.adStateOpen Then
            DB.Close()
        End If
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Stores the folder of the chosen file, not the file itself, so comStart_Click later appends
    ''' \KamokuData.txt to it. The dialog starts on the desktop while the label still holds the
    ''' desktop marker.
    ''' </summary>
    Private Sub 科目データの選択ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 科目データの選択ToolStripMenuItem.Click
        Dim init As String = ""
        If LabelKamokuData.Text = "デスクトップ" Then init = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) Else init = LabelKamokuData.Text
        OpenFileDialog1.InitialDirectory = init
        OpenFileDialog1.Filter = "科目データ(KamokuData.txt)|KamokuData.txt"

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            LabelKamokuData.Text = IO.Path.GetDirectoryName(OpenFileDialog1.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Uses the default form instance; disposing it after the modal dialog closes means the next
    ''' menu click gets a fresh instance.
    ''' </summary>
    Private Sub バージョン情報VToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョン情報VToolStripMenuItem1.Click
        FormVersion.ShowDialog()
        FormVersion.Dispose()
    End Sub

    ''' <summary>
    ''' On entering the box the caret goes to the end of the path with nothing selected, so typing
    ''' does not replace the whole path.
    ''' </summary>
    Private Sub txtDataPath_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDataPath.Enter

        With CType(sender, TextBox)
            ' 全選択の代わり
            '  （始点を最後に、長さを０にする）
            .SelectionStart = .Text.Length
            .SelectionLength = 0
        End With

    End Sub

End Class
