' Upgrades the schema of an ADO database to revision DB_VERSION. DB_Update reads a stored revision
' number from the row with ID 1 of the バージョン table, creating the table when it is absent. While
' that number is below DB_VERSION, it calls the step functions in a fixed order and feeds each
' returned number into the next check. Each step issues ALTER, CREATE, DROP or UPDATE statements,
' most of them wrapped so that a statement that fails because its change is already present is
' ignored. Each step then stores its own number through updateVersion and returns it. The バージョン
' row is the only state shared between steps and between runs, and the chain depends on each step
' returning a higher number than the one before.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports ZDBL


Module ModuleDatabase

    'DBファイル名
    Public Const DB_KAIKEI As String = "DB_KAIKEI.MDB"
    Public Const DB_TEMP_ZAIMU As String = "DB_NEXT_KAIKEI.MDB"
    Public Const DB_COMPACT As String = "CompactDB.MDB"

    'DBバージョン
    Public Const DB_VERSION As Integer = 15

    ''' <summary>
    ''' Expects an open connection. For a fresh database, the table is created and nVer starts at 0.
    ''' NewVersion then gives 1, Version_1 gives 2, Version_2 gives 3, Version_3 gives 4, and
    ''' Version_5 gives 6. Version_6 through Version_13 give 7 to 14, and Version_14 gives
    ''' DB_VERSION, which is 15. The stored number therefore climbs step by step, and a failure part
    ''' way through leaves the last completed step's number in the table.
    ''' </summary>
    Public Sub DB_Update(ByVal DB As ADODB.Connection)

        Dim sqlText As System.Text.StringBuilder
        Dim rs As ADODB.Recordset

        Dim nVer As Integer = 0

        ' The message form is created before anything else so the Finally block always has an
        ' instance to close, but it is shown only when at least one step is going to run.
        Dim msg As New frmMsg()

        ' A database without the バージョン table is treated as revision 0, so every step runs against
        ' it.
        If ClassMdbUtils.TableExist(DB, "バージョン") Then
            sqlText = New System.Text.StringBuilder
            sqlText.AppendLine("SELECT")
            sqlText.AppendLine("  *")
            sqlText.AppendLine("FROM")
            sqlText.AppendLine("  バージョン")
            sqlText.AppendLine("WHERE")
            sqlText.AppendLine("  ID = 1")

            'レコードセットオブジェクトの作成
            rs = New ADODB.Recordset
            ' A forward-only, read-only cursor is enough here because only one value is read;
            ' updateVersion reopens the same row with an editable cursor when it needs to write.
            rs.Open(sqlText.ToString(), DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            With rs
                ' The table may exist without a row with ID 1, for example right after the CREATE
                ' below on an earlier run. That case also counts as revision 0, and the first
                ' updateVersion call adds the row.
                If .EOF = False Then
                    nVer = .Fields("バージョン番号").Value
                Else
                    nVer = 0
                End If
            End With
            rs.Close()
        Else
            ' バージョン管理テーブルの作成
            sqlText = New System.Text.StringBuilder
            ' No key is declared; the table is used as a single-row store because updateVersion
            ' always writes ID 1 and both reads filter on ID = 1.
            sqlText.AppendLine("CREATE TABLE バージョン (")
            sqlText.AppendLine("  ID Integer NOT NULL,")
            sqlText.AppendLine("  バージョン番号 Integer NOT NULL,")
            sqlText.AppendLine("  更新日時 DateTime NOT NULL")
            sqlText.AppendLine(")")

            ' The table is left empty here; its row only appears when the first step calls
            ' updateVersion.
            DB.Execute(sqlText.ToString())

            nVer = 0
        End If

        ' The cursor is changed before the Try so that the Finally block restores it. The table
        ' read or creation above runs before this point, so a failure there leaves both the cursor
        ' and the form untouched.
        Cursor.Current = MousePoint_1   'カーソル(待時)

        Try
            ' When the stored number is equal to or above DB_VERSION, for example 15 or 20, no
            ' step runs and the form is never shown.
            If nVer < DB_VERSION Then
                msg.PanelClient.BackColor = Color.DarkOliveGreen
                msg.lblMsg.BackColor = Color.DarkBlue
                msg.lblMsg.Text = "データベースをバージョンアップしています。" & vbCrLf & _
                                  "しばらくお待ちください．．．"
                msg.Show()
                ' DoEvents lets the message form paint before the steps run on this thread and
                ' block the UI until they finish.
                System.Windows.Forms.Application.DoEvents()

                ' Each test compares the number returned by the previous call, not the stored
                ' revision against a step's own number. For a database stored at 10, 10 < 15, so
                ' NewVersion runs and returns 1, and every later step then runs again, rewriting
                ' the stored number from 1 up to 15. This works only because the statements that
                ' hit existing columns or tables fail inside their own Try blocks. A new step must
                ' go at the end and return a number above the previous one.
                If nVer < DB_VERSION Then nVer = NewVersion(DB)
                If nVer < DB_VERSION Then nVer = Version_1(DB)
                If nVer < DB_VERSION Then nVer = Version_2(DB)
                If nVer < DB_VERSION Then nVer = Version_3(DB)
                ' Version_3 returns 4 and Version_5 returns 6, so the value 5 is never written to
                ' the バージョン table.
                If nVer < DB_VERSION Then nVer = Version_5(DB)
                If nVer < DB_VERSION Then nVer = Version_6(DB)
                If nVer < DB_VERSION Then nVer = Version_7(DB)
                If nVer < DB_VERSION Then nVer = Version_8(DB)
                If nVer < DB_VERSION Then nVer = Version_9(DB)
                If nVer < DB_VERSION Then nVer = Version_10(DB)
                If nVer < DB_VERSION Then nVer = Version_11(DB)
                If nVer < DB_VERSION Then nVer = Version_12(DB)
                If nVer < DB_VERSION Then nVer = Version_13(DB)
                ' Version_14 returns DB_VERSION itself, which is what stops the chain; no further
                ' test follows.
                If nVer < DB_VERSION Then nVer = Version_14(DB)
            End If
        Finally
            ' This runs whether a step succeeded or threw. An exception still reaches the caller
            ' after the form is closed and the cursor is reset, and msg is never Nothing here
            ' because it was created with New.
            If msg IsNot Nothing Then msg.Close()
            Cursor.Current = MousePoint_0   'カーソル(元)
        End Try
    End Sub

    ''' <summary>
    ''' Writes revision No and the current time into the single row with ID 1 of the バージョン table,
    ''' adding that row when it does not yet exist. ByRef has no effect because DB is never
    ''' reassigned.
    ''' </summary>
    Private Sub updateVersion(ByRef DB As ADODB.Connection, ByVal No As Integer)

        Dim sqlText As System.Text.StringBuilder
        Dim rs As ADODB.Recordset

        ' バージョン管理テーブルの更新
        sqlText = New System.Text.StringBuilder
        sqlText.AppendLine("SELECT")
        sqlText.AppendLine("  *")
        sqlText.AppendLine("FROM")
        sqlText.AppendLine("  バージョン")
        sqlText.AppendLine("WHERE")
        sqlText.AppendLine("  ID = 1")

        'レコードセットオブジェクトの作成
        rs = New ADODB.Recordset
        ' A keyset cursor with pessimistic locking is used because the recordset must accept
        ' AddNew and Update; the read-only cursor used in DB_Update would reject both.
        rs.Open(sqlText.ToString(), DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

        Try
            ' The row is absent when DB_Update has just created the table or found it empty. In
            ' that case a row is added and given ID 1 so that later reads with ID = 1 find it.
            If rs.EOF Then
                rs.AddNew()
                rs.Fields("ID").Value = 1
            End If

            rs.Fields("バージョン番号").Value = No
            ' Now is local machine time, so the timestamp records when this step completed on the
            ' machine running the upgrade.
            rs.Fields("更新日時").Value = Now
            rs.Update()

        Finally
            ' The recordset is closed even if Update throws; that exception then passes through
            ' the calling step and out of DB_Update.
            rs.Close()
        End Try

    End Sub

    ' =============================================================================
    '     日計表伝票登録
    ' =============================================================================
    Private Function Version_1(ByRef DB As ADODB.Connection) As Integer

        ' Adds an INTEGER 事業区分 column to two work tables without first checking whether the column
        ' exists. A rerun's duplicate-column error is swallowed silently for the first table and
        ' written to the console for the second. The step stores and returns 2 whatever happens.
        Dim sqlText As System.Text.StringBuilder

        '日計集計ワーク 事業区分追加
        Try
            sqlText = New System.Text.StringBuilder
            sqlText.AppendLine("ALTER TABLE TEMP_日計表")
            sqlText.AppendLine("  ADD 事業区分 INTEGER")

            DB.Execute(sqlText.ToString())
        Catch
        End Try

        '日計表伝票帳票印字ワーク 事業区分追加
        Try
            sqlText = New System.Text.StringBuilder
            sqlText.AppendLine("ALTER TABLE RPT_日計表伝票")
            sqlText.AppendLine("  ADD 事業区分 INTEGER")

            ' An exception here is printed but not rethrown, so the step continues and still
            ' records revision 2.
            DB.Execute(sqlText.ToString())
        Catch ex As Exception
            System.Console.Write(ex.Message)
        End Try

        '21/10/08
        updateVersion(DB, 2)

        Return 2

    End Function

    ' =============================================================================
    '     科目確認表Ⅱ
    ' =============================================================================
    Private Function Version_3(ByRef DB As ADODB.Connection) As Integer

        ' Although it appears after Version_1 in the file, this step runs after Version_2. It adds
        ' 手動内部取引 to M_科目金額 and M_予算, with each ALTER in its own Try so that one failing does not
        ' block the other, and it records revision 4.
        Dim sqlText As System.Text.StringBuilder

        Try
            '科目金額 内部取引区分 追加
            sqlText = New System.Text.StringBuilder
            sqlText.AppendLine("ALTER TABLE M_科目金額")
            sqlText.AppendLine("  ADD 手動内部取引 INTEGER")

            DB.Execute(sqlText.ToString())
        Catch ex As Exception
            System.Console.Write(ex.Message)
        End Try

        Try
            '予算 内部取引区分 追加
            sqlText = New System.Text.StringBuilder
            sqlText.AppendLine("ALTER TABLE M_予算")
            sqlText.AppendLine("  ADD 手動内部取引 INTEGER")

            DB.Execute(sqlText.ToString())
        Catch ex As Exception
            System.Console.Write(ex.Message)
        End Try

        '21/10/12
        updateVersion(DB, 4)

        Return 4

    End Function

    ' =============================================================================
    '     元帳関連
    ' =============================================================================
    Private Function Version_2(ByRef DB As ADODB.Connection) As Integer

        ' Adds 相手科目コード and 処理区分 to RPT_元帳, then records revision 3. Both statements share one Try,
        ' so if the first ALTER fails, for instance because the column already exists, the second
        ' is not attempted on that pass.
        Dim sqlText As System.Text.StringBuilder

        Try
            '元帳関連帳票印字ワーク  処理区分 追加     ☆残っている
            sqlText = New System.Text.StringBuilder
            sqlText.AppendLine("ALTER TABLE RPT_元帳")
            sqlText.AppendLine("  ADD 相手科目コード INTEGER")

            DB.Execute(sqlText.ToString())

            sqlText = New System.Text.StringBuilder
            sqlText.AppendLine("ALTER TABLE RPT_元帳")
            sqlText.AppendLine("  ADD 処理区分 INTEGER")

            ' This is reached only when the 相手科目コード ALTER above succeeded.
            DB.Execute(sqlText.ToString())

        Catch
        End Try

        '21/10/10
        updateVersion(DB, 3)

        Return 3

    End Function

    ' =============================================================================
    '     月次一括未払
    ' =============================================================================
    Private Function Version_5(ByRef DB As ADODB.Connection) As Integer

        ' Replaces the monthly bulk unpaid tables: the two old tables are dropped and two new ones
        ' are created, and M_仕訳伝票 gains a 未払No column. No rows are copied from the old tables into
        ' the new ones here, so any data they held is lost. The step records revision 6.
        Dim sqlText As System.Text.StringBuilder

        '旧テーブル削除
        '-----------------------------------------------------------------
        If ClassMdbUtils.TableExist(DB, "M_月次一括未払入力登録区別") Then
            sqlText = New System.Text.StringBuilder
            sqlText.AppendLine("DROP TABLE M_月次一括未払入力登録区別")

            Try
                DB.Execute(sqlText.ToString())
            Catch
            End Try
        End If

        If ClassMdbUtils.TableExist(DB, "M_月次一括未払入力") Then
            sqlText = New System.Text.StringBuilder
            sqlText.AppendLine("DROP TABLE M_月次一括未払入力")

            Try
                DB.Execute(sqlText.ToString())
            Catch
            End Try
        End If

        '新テーブル追加
        '------------------------------------------------------------------
        Try
            ' The header table. It shares the 未払No Long column with the detail table and M_仕訳伝票,
            ' though no key or relationship between them is declared.
            sqlText = New System.Text.StringBuilder
            sqlText.AppendLine("CREATE TABLE M_月次一括未払 (")
            sqlText.AppendLine("  未払年月 Integer NOT NULL,")
            sqlText.AppendLine("  未払No Long NOT NULL,")
            sqlText.AppendLine("  登録区別 Integer,")
            sqlText.AppendLine("  未払事業区分 Integer,")
            sqlText.AppendLine("  伝票作成日 DateTime,")
            sqlText.AppendLine("  各金額合計 Money NOT NULL,")
            sqlText.AppendLine("  摘要 varchar(60)")
            sqlText.AppendLine(")")

            Try
                DB.Execute(sqlText.ToString())

            Catch
            End Try

            sqlText = New System.Text.StringBuilder
            ' One detail row holds both a 借方 side and a 貸方 side, each with its own fixed code,
            ' account code, name, tax class, tax rate and amount.
            sqlText.AppendLine("CREATE TABLE M_月次一括未払入力明細 (")
            sqlText.AppendLine("  未払No Long NOT NULL,")
            sqlText.AppendLine("  伝票No最小 Long,")
            sqlText.AppendLine("  RowID Long NOT NULL,")
            sqlText.AppendLine("  事業区分 Integer NOT NULL,")
            sqlText.AppendLine("  事業区分印刷タイトル varchar(50),")
            sqlText.AppendLine("  借方固定コード Long NOT NULL,")
            sqlText.AppendLine("  借方科目コード Integer NOT NULL,")
            sqlText.AppendLine("  借方科目名 varchar(60),")
            sqlText.AppendLine("  借方税区分 Integer,")
            sqlText.AppendLine("  借方税率 Integer,")
            sqlText.AppendLine("  借方金額 Money NOT NULL,")
            sqlText.AppendLine("  貸方固定コード Long NOT NULL,")
            sqlText.AppendLine("  貸方科目コード Integer NOT NULL,")
            sqlText.AppendLine("  貸方科目名 varchar(60),")
            sqlText.AppendLine("  貸方税区分 Integer ,")
            sqlText.AppendLine("  貸方税率 Integer,")
            sqlText.AppendLine("  貸方金額 Money NOT NULL,")
            sqlText.AppendLine("  摘要 varchar(60),")
            sqlText.AppendLine("  更新日付 DateTime")
            sqlText.AppendLine(")")

            Try
                DB.Execute(sqlText.ToString())
            Catch
            End Try

            ' Rows already in M_仕訳伝票 get NULL in the new 未払No column, since no default is given
            ' and nothing fills it here.
            sqlText = New System.Text.StringBuilder
            sqlText.AppendLine("ALTER TABLE M_仕訳伝票")
            sqlText.AppendLine("  ADD 未払No Long")

            Try
                DB.Execute(sqlText.ToString())
            Catch
            End Try

        Catch ex As Exception
            ' The inner Try blocks catch every Execute, so this reports only errors outside them.
            ' The version update below still runs afterwards.
            MsgBox(ex.Message)
        End Try

        '21/10/12
        updateVersion(DB, 6)

        Return 6

    End Function

    ' =============================================================================
    '     元帳テーブルに行番号カラムを追加
    ' =============================================================================
    Private Function Version_6(ByRef DB As ADODB.Connection) As Integer

        ' The FieldExist guard means a rerun sends no ALTER at all. The Try still absorbs other
        ' failures, such as M_元帳 being absent, and the step records revision 7 regardless.
        If Not ClassMdbUtils.FieldExist(DB, "M_元帳", "行番号") Then
            Try
                DB.Execute("ALTER TABLE M_元帳 ADD COLUMN 行番号 LONG")
            Catch
            End Try
        End If

        '22/09/04
        updateVersion(DB, 7)

        Return 7

    End Function

    ' =============================================================================
    '     データベースログテーブルの追加
    ' =============================================================================
    Private Function Version_7(ByRef DB As ADODB.Connection) As Integer

        Dim sqlText As System.Text.StringBuilder

        ' The log table is created only if absent. UPDATE_DATE and UPDATE_TIME are declared as
        ' LONG numbers rather than DateTime, so whatever writes to them must supply numbers. The
        ' step records revision 8.
        If Not ClassMdbUtils.TableExist(DB, "R_LOG") Then
            sqlText = New System.Text.StringBuilder
            sqlText.AppendLine("CREATE TABLE R_LOG (")
            sqlText.AppendLine("  LOG_NO INTEGER NOT NULL,")
            sqlText.AppendLine("  COMPUTER_NAME TEXT(255),")
            sqlText.AppendLine("  USER_NAME TEXT(255),")
            sqlText.AppendLine("  OPTION_1 INTEGER,")
            sqlText.AppendLine("  OPTION_2 INTEGER,")
            sqlText.AppendLine("  UPDATE_DATE LONG,")
            sqlText.AppendLine("  UPDATE_TIME LONG")
            sqlText.AppendLine(")")

            Try
                DB.Execute(sqlText.ToString())
            Catch
            End Try
        End If

        '22/10/20
        updateVersion(DB, 8)

        Return 8

    End Function

    ' =============================================================================
    '     元帳帳票印字ワークに事業区分カラムを追加
    ' =============================================================================
    Private Function Version_8(ByRef DB As ADODB.Connection) As Integer

        ' The order matters. 事業区分 must exist before the new index can include it, and the old
        ' index named ID is dropped before IDX_ID is built over ID and 事業区分. On a rerun the ALTER
        ' is skipped, the DROP fails and the CREATE fails, all silently, and revision 9 is
        ' recorded.
        If Not ClassMdbUtils.FieldExist(DB, "RPT_元帳", "事業区分") Then
            Try
                DB.Execute("ALTER TABLE RPT_元帳 ADD COLUMN 事業区分 LONG")
            Catch
            End Try
        End If

        Try
            ' This fails and is ignored when no index named ID exists, for example on a rerun
            ' after it was already dropped.
            DB.Execute("DROP INDEX ID ON RPT_元帳")
        Catch
        End Try

        Try
            ' This fails and is ignored when IDX_ID already exists or 事業区分 could not be added.
            DB.Execute("CREATE INDEX IDX_ID ON RPT_元帳 (ID, 事業区分)")
        Catch
        End Try

        '22/11/18
        updateVersion(DB, 9)

        Return 9

    End Function

    ' =============================================================================
    '     施設経理区分マスタに「一括月次更新」を追加
    ' =============================================================================
    Private Function Version_9(ByVal DB As ADODB.Connection) As Integer

        ' Adds an INTEGER 一括月次更新 column to M_施設経理区分, which is NULL in existing rows because
        ' nothing fills it here. The step records revision 10; ByVal and ByRef make no difference
        ' because DB is not reassigned.
        If Not ClassMdbUtils.FieldExist(DB, "M_施設経理区分", "一括月次更新") Then
            Try
                DB.Execute("ALTER TABLE M_施設経理区分 ADD COLUMN 一括月次更新 INTEGER")
            Catch
            End Try
        End If

        '分類表5_107対応 2022/12/22
        updateVersion(DB, 10)

        Return 10

    End Function

    ' =============================================================================
    '     課税収入_116 追加対応
    ' =============================================================================
    Private Function Version_10(ByVal DB As ADODB.Connection) As Integer

        ''   １）　残高ファイル　H_残高　に項目　課税収入_116　を追加
        If Not ClassMdbUtils.FieldExist(DB, "H_残高", "課税収入_116") Then
            ' Adds 課税収入_116 to four tables, each guarded by FieldExist. H_残高 is the only one of
            ' the four given no UPDATE afterwards, so its existing rows keep NULL in the new
            ' column. The step records revision 11.
            Try
                DB.Execute("ALTER TABLE H_残高 ADD 課税収入_116 Money")
            Catch
            End Try
        End If

        ''   【仮名】　科目金額ファイル　Ｍ_科目金額　に項目　課税収入_116　を追加
        If Not ClassMdbUtils.FieldExist(DB, "M_科目金額", "課税収入_116") Then
            Try
                DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_116 Money")
            Catch
            End Try
            Try
                ' This runs only on the pass where the column was absent, because it sits inside
                ' the same If. It sits in its own Try, so it is still attempted when the ALTER
                ' failed, and it then fails silently as well. Existing rows end up with 0 instead
                ' of NULL.
                DB.Execute("UPDATE M_科目金額 SET 課税収入_116 = 0 WHERE 課税収入_116 IS NULL")
            Catch
            End Try
        End If

        ''   ３）　帳票印字ワーク　RPT_収入分類表　に項目　課税_116　を追加
        If Not ClassMdbUtils.FieldExist(DB, "RPT_収入分類表", "課税_116") Then
            Try
                ' The report work table uses the 課税_ prefix, not 課税収入_, and the UPDATE below must
                ' use the same name.
                DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_116 Money")
            Catch
            End Try
            Try
                DB.Execute("UPDATE RPT_収入分類表 SET 課税_116 = 0 WHERE 課税_116 IS NULL")
            Catch
            End Try
        End If

        ''   ４）　帳票集計ワーク　T_集計　に項目　課税収入_116　を追加
        If Not ClassMdbUtils.FieldExist(DB, "T_集計", "課税収入_116") Then
            Try
                ' Same add-then-zero pattern as M_科目金額, guarded by the same kind of FieldExist
                ' check.
                DB.Execute("ALTER TABLE T_集計 ADD 課税収入_116 Money")
            Catch
            End Try
            Try
                DB.Execute("UPDATE T_集計 SET 課税収入_116 = 0 WHERE 課税収入_116 IS NULL")
            Catch
            End Try
        End If

        '分類表5_107対応 2022/12/22
        updateVersion(DB, 11)

        Return 11

    End Function

    ' =============================================================================
    '     課税収入_1101など追加対応
    ' =============================================================================
    Private Function Version_11(ByVal DB As ADODB.Connection) As Integer

        '２）　科目ファイル　Ｍ_科目　に項目　課税収入_116　を追加（テンポラリ含む）	
        If Not ClassMdbUtils.FieldExist(DB, "TEMP_科目", "課税収入_116") Then
            ' Adds 課税収入_116 to TEMP_科目 and zeroes its NULLs when the column was absent, then
            ' records revision 12. M_科目 itself is not altered in this step.
            Try
                DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_116 Money")
            Catch
            End Try
            Try
                DB.Execute("UPDATE TEMP_科目 SET 課税収入_116 = 0 WHERE 課税収入_116 IS NULL")
            Catch
            End Try
        End If

        updateVersion(DB, 12)

        Return 12

    End Function

    ' =============================================================================
    '     課税収入_11xx追加対応２
    ' =============================================================================
    Private Function Version_12(ByVal DB As ADODB.Connection) As Integer

        ''   １）　残高ファイル　H_残高　に項目　課税収入_1101 ～ 1103　を追加
        Try
            ' Adds 21 Money columns, in seven groups of three from 1101–1103 up to 1161–1163, to
            ' each of five tables. There is no FieldExist check and no UPDATE afterwards, so
            ' existing rows keep NULL in every new column. Each statement has its own Try, so a
            ' column that already exists fails alone without stopping the rest.
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1101 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1102 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1103 Money")
        Catch
        End Try

        ''   					課税収入_1111 ～ 1113　を追加
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1111 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1112 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1113 Money")
        Catch
        End Try

        ''   					課税収入_1121 ～ 1123　を追加
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1121 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1122 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1123 Money")
        Catch
        End Try

        ''   					課税収入_1131 ～ 1133　を追加
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1131 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1132 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1133 Money")
        Catch
        End Try

        ''   					課税収入_1141 ～ 1143　を追加
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1141 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1142 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1143 Money")
        Catch
        End Try

        ''   					課税収入_1151 ～ 1153　を追加
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1151 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1152 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1153 Money")
        Catch
        End Try

        ''   					課税収入_1161 ～ 1163　を追加
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1161 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1162 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_1163 Money")
        Catch
        End Try

        ''   ３）　【仮名】　科目金額ファイル　Ｍ_科目金額　に項目　課税収入_1101	 ～ 1103	　を追加													
        Try
            ' M_科目金額 receives the same 21 names as H_残高.
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1101 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1102 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1103 Money")
        Catch
        End Try

        ''							項目　課税収入_1111	 ～ 1113	　を追加
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1111 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1112 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1113 Money")
        Catch
        End Try

        ''							項目　課税収入_1121	 ～ 1123	　を追加
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1121 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1122 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1123 Money")
        Catch
        End Try

        ''							項目　課税収入_1131	 ～ 1133	　を追加
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1131 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1132 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1133 Money")
        Catch
        End Try

        ''							項目　課税収入_1141	 ～ 1143	　を追加
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1141 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1142 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1143 Money")
        Catch
        End Try

        ''							項目　課税収入_1151	 ～ 1153	　を追加
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1151 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1152 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1153 Money")
        Catch
        End Try

        ''							項目　課税収入_1161	 ～ 1163	　を追加
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1161 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1162 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_1163 Money")
        Catch
        End Try

        ''   ４）　帳票印字ワーク　RPT_収入分類表　に項目　課税_1101 ～ 1103　を追加		
        Try
            ' RPT_収入分類表 uses the 課税_ prefix for the same codes, matching 課税_116 and 課税_111–115
            ' added by the earlier steps. A new code must follow this naming.
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1101 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1102 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1103 Money")
        Catch
        End Try

        ''							課税_1111 ～ 1113　を追加
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1111 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1112 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1113 Money")
        Catch
        End Try

        ''							課税_1121 ～ 1123　を追加
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1121 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1122 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1123 Money")
        Catch
        End Try

        ''							課税_1131 ～ 1133　を追加
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1131 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1132 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1133 Money")
        Catch
        End Try

        ''							課税_1141 ～ 1143　を追加
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1141 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1142 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1143 Money")
        Catch
        End Try

        ''							課税_1151 ～ 1153　を追加
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1151 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1152 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1153 Money")
        Catch
        End Try

        ''							課税_1161 ～ 1163　を追加
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1161 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1162 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_1163 Money")
        Catch
        End Try

        ''   ５）　帳票集計ワーク　T_集計　に項目　課税収入_1101 ～ 1103　を追加	
        Try
            ' T_集計 uses the 課税収入_ prefix, like the balance and amount tables.
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1101 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1102 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1103 Money")
        Catch
        End Try

        ''							課税収入_1111 ～ 1113　を追加	
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1111 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1112 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1113 Money")
        Catch
        End Try

        ''							課税収入_1121 ～ 1123　を追加	
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1121 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1122 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1123 Money")
        Catch
        End Try

        ''							課税収入_1131 ～ 1133　を追加	
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1131 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1132 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1133 Money")
        Catch
        End Try

        ''							課税収入_1141 ～ 1143　を追加	
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1141 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1142 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1143 Money")
        Catch
        End Try

        ''							課税収入_1151 ～ 1153　を追加	
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1151 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1152 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1153 Money")
        Catch
        End Try

        ''							課税収入_1161 ～ 1163　を追加	
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1161 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1162 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_1163 Money")
        Catch
        End Try

        ''   ６）　科目ファイル　Ｍ_科目　に項目　課税収入_1101 ～ 1103　を追加（テンポラリ含む）	
        Try
            ' The account work table TEMP_科目 gets the same 21 課税収入_ names, while M_科目 itself is
            ' left unchanged here.
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1101 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1102 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1103 Money")
        Catch
        End Try

        ''						課税収入_1111 ～ 1113　を追加（テンポラリ含む）	
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1111 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1112 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1113 Money")
        Catch
        End Try

        ''						課税収入_1121 ～ 1123　を追加（テンポラリ含む）	
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1121 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1122 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1123 Money")
        Catch
        End Try

        ''						課税収入_1131 ～ 1133　を追加（テンポラリ含む）	
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1131 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1132 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1133 Money")
        Catch
        End Try

        ''						課税収入_1141 ～ 1143　を追加（テンポラリ含む）	
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1141 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1142 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1143 Money")
        Catch
        End Try

        ''						課税収入_1151 ～ 1153　を追加（テンポラリ含む）	
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1151 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1152 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1153 Money")
        Catch
        End Try

        ''						課税収入_1161 ～ 1163　を追加（テンポラリ含む）	
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1161 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1162 Money")
        Catch
        End Try
        Try
            DB.Execute("ALTER TABLE TEMP_科目 ADD 課税収入_1163 Money")
        Catch
        End Try

        ' Recorded only after all 105 ALTER attempts, whatever their individual outcome.
        updateVersion(DB, 13)

        Return 13

    End Function

    ' =============================================================================
    '     分類別データ追加
    ' =============================================================================
    Private Function Version_13(ByVal DB As ADODB.Connection) As Integer

        '① T_集計	に項目「課税売上に係る課税仕入_51_08」を追加
        Try
            ' Adds nine Money columns, three purchase categories each with the suffixes _8, _10
            ' and _K8, to T_集計, M_科目金額 and H_残高. The statements actually create names ending in
            ' _8, not _08, so code reading these columns must use _8. No NULLs are zeroed, and the
            ' step records revision 14.
            DB.Execute("ALTER TABLE T_集計 ADD 課税売上に係る課税仕入_51_8 Money")
        Catch
        End Try

        '    項目「課税売上に係る課税仕入_51_10」を追加
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税売上に係る課税仕入_51_10 Money")
        Catch
        End Try

        '    項目「課税売上に係る課税仕入_51_K8」を追加
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税売上に係る課税仕入_51_K8 Money")
        Catch
        End Try
        '② T_集計	に項目「非課税売上に係る課税仕入_61_08」を追加
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 非課税売上に係る課税仕入_61_8 Money")
        Catch
        End Try

        '    項目「非課税売上に係る課税仕入_61_10」を追加
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 非課税売上に係る課税仕入_61_10 Money")
        Catch
        End Try

        '    項目「非課税売上に係る課税仕入_61_K8」を追加
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 非課税売上に係る課税仕入_61_K8 Money")
        Catch
        End Try
        '③ T_集計	に項目「共通課税仕入_71_08」を追加
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 共通課税仕入_71_8 Money")
        Catch
        End Try

        '    項目「共通課税仕入_71_10」を追加
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 共通課税仕入_71_10 Money")
        Catch
        End Try

        '    項目「共通課税仕入_71_K8」を追加
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 共通課税仕入_71_K8 Money")
        Catch
        End Try

        '④ M_科目金額	に項目「課税売上に係る課税仕入_51_08」を追加
        Try
            ' M_科目金額 gets the same nine names as T_集計.
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税売上に係る課税仕入_51_8 Money")
        Catch
        End Try

        '    項目「課税売上に係る課税仕入_51_10」を追加
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税売上に係る課税仕入_51_10 Money")
        Catch
        End Try

        '    項目「課税売上に係る課税仕入_51_K8」を追加
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税売上に係る課税仕入_51_K8 Money")
        Catch
        End Try

        '⑤ M_科目金額	に項目「非課税売上に係る課税仕入_61_08」を追加
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 非課税売上に係る課税仕入_61_8 Money")
        Catch
        End Try

        '    項目「非課税売上に係る課税仕入_61_10」を追加
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 非課税売上に係る課税仕入_61_10 Money")
        Catch
        End Try

        '    項目「非課税売上に係る課税仕入_61_K8」を追加
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 非課税売上に係る課税仕入_61_K8 Money")
        Catch
        End Try

        '⑥ M_科目金額	に項目「共通課税仕入_71_08」を追加
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 共通課税仕入_71_8 Money")
        Catch
        End Try

        '    項目「共通課税仕入_71_10」を追加
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 共通課税仕入_71_10 Money")
        Catch
        End Try

        '    項目「共通課税仕入_71_K8」を追加
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 共通課税仕入_71_K8 Money")
        Catch
        End Try

        '⑦ H_残高	に項目「課税売上に係る課税仕入_51_08」を追加
        Try
            ' H_残高 completes the same set of nine; the three tables now carry identical names for
            ' these columns.
            DB.Execute("ALTER TABLE H_残高 ADD 課税売上に係る課税仕入_51_8 Money")
        Catch
        End Try

        '    項目「課税売上に係る課税仕入_51_10」を追加
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税売上に係る課税仕入_51_10 Money")
        Catch
        End Try

        '    項目「課税売上に係る課税仕入_51_K8」を追加
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税売上に係る課税仕入_51_K8 Money")
        Catch
        End Try

        '⑧ H_残高	に項目「非課税売上に係る課税仕入_61_08」を追加
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 非課税売上に係る課税仕入_61_8 Money")
        Catch
        End Try

        '    項目「非課税売上に係る課税仕入_61_10」を追加
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 非課税売上に係る課税仕入_61_10 Money")
        Catch
        End Try

        '    項目「非課税売上に係る課税仕入_61_K8」を追加
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 非課税売上に係る課税仕入_61_K8 Money")
        Catch
        End Try

        '⑨ H_残高	に項目「共通課税仕入_71_08」を追加
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 共通課税仕入_71_8 Money")
        Catch
        End Try

        '    項目「共通課税仕入_71_10」を追加
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 共通課税仕入_71_10 Money")
        Catch
        End Try

        '    項目「共通課税仕入_71_K8」を追加
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 共通課税仕入_71_K8 Money")
        Catch
        End Try

        '分類別の対応 2023/05/19
        updateVersion(DB, 14)

        Return 14

    End Function

    ' =============================================================================
    '     分類別データ追加
    ' =============================================================================
    Private Function Version_14(ByVal DB As ADODB.Connection) As Integer

        '  １）　帳票印字ワーク　RPT_支出分類表　に項目　課税売上に係る課税仕入_51_08　を追加
        Try
            ' Adds the same nine purchase columns to RPT_支出分類表. Unlike the income report table, it
            ' uses exactly the names used in T_集計, with no shortened prefix. As elsewhere, each
            ' failure is ignored individually.
            DB.Execute("ALTER TABLE RPT_支出分類表 ADD 課税売上に係る課税仕入_51_8 Money")
        Catch
        End Try

        '							課税売上に係る課税仕入_51_10　を追加
        Try
            DB.Execute("ALTER TABLE RPT_支出分類表 ADD 課税売上に係る課税仕入_51_10 Money")
        Catch
        End Try

        '							課税売上に係る課税仕入_51_K8　を追加
        Try
            DB.Execute("ALTER TABLE RPT_支出分類表 ADD 課税売上に係る課税仕入_51_K8 Money")
        Catch
        End Try

        '  ２）　帳票印字ワーク　RPT_支出分類表　に項目　非課税売上に係る課税仕入_61_08　を追加
        Try
            DB.Execute("ALTER TABLE RPT_支出分類表 ADD 非課税売上に係る課税仕入_61_8 Money")
        Catch
        End Try

        '							非課税売上に係る課税仕入_61_10　を追加
        Try
            DB.Execute("ALTER TABLE RPT_支出分類表 ADD 非課税売上に係る課税仕入_61_10 Money")
        Catch
        End Try

        '							非課税売上に係る課税仕入_61_K8　を追加
        Try
            DB.Execute("ALTER TABLE RPT_支出分類表 ADD 非課税売上に係る課税仕入_61_K8 Money")
        Catch
        End Try

        '  ３）　帳票印字ワーク　RPT_支出分類表　に項目　共通課税仕入_71_08　を追加
        Try
            DB.Execute("ALTER TABLE RPT_支出分類表 ADD 共通課税仕入_71_8 Money")
        Catch
        End Try

        '							共通課税仕入_71_10　を追加
        Try
            DB.Execute("ALTER TABLE RPT_支出分類表 ADD 共通課税仕入_71_10 Money")
        Catch
        End Try

        '							共通課税仕入_71_K8　を追加
        Try
            DB.Execute("ALTER TABLE RPT_支出分類表 ADD 共通課税仕入_71_K8 Money")
        Catch
        End Try

        'バージョンアップ
        updateVersion(DB, DB_VERSION)

        ' The stored and returned value is the constant, not a fixed number. If DB_VERSION is
        ' raised, this step would mark the database as fully current and end the chain, so a new
        ' step must be added after it and this step must then return its own number.
        Return DB_VERSION

    End Function

    ' =============================================================================
    '     22/04/18
    '     憲章計算書等が出来ない問題を修正
    '     内部取引科目対応
    ' =============================================================================
    Private Function NewVersion(ByRef DB As ADODB.Connection) As Integer

        ''   １）　残高ファイル　H_残高　に項目を追加
        ''											"内部取引_99"
        Try
            ' Runs first on every upgrade pass. It adds the internal-transaction columns
            ' 内部取引_99/98/97/91, the taxable income columns 111–115 and 不課税_05 to several tables,
            ' and zeroes NULLs in some of them. It then adds new columns to the account, facility
            ' and budget tables, renames a table and a field, and records revision 1.
            DB.Execute("ALTER TABLE H_残高 ADD 内部取引_99 Money")
        Catch
        End Try
        ''											"内部取引_98"
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 内部取引_98 Money")
        Catch
        End Try
        ''											"内部取引_97"
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 内部取引_97 Money")
        Catch
        End Try
        ''											"内部取引_91"
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 内部取引_91 Money")
        Catch
        End Try

        ''											"課税収入_111"
        Try
            ' Codes 111–115 come before the 116 and 11xx codes that later steps add.
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_111 Money")
        Catch
        End Try
        ''											"課税収入_112"
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_112 Money")
        Catch
        End Try
        ''											"課税収入_113"
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_113 Money")
        Catch
        End Try
        ''											"課税収入_114"
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_114 Money")
        Catch
        End Try
        ''											"課税収入_115"
        Try
            DB.Execute("ALTER TABLE H_残高 ADD 課税収入_115 Money")
        Catch
        End Try

        ''											"不課税_05"
        Try
            ' H_残高 gets no UPDATE in this method, so its new columns keep NULL in existing rows,
            ' unlike M_科目金額 and T_集計.
            DB.Execute("ALTER TABLE H_残高 ADD 不課税_05 Money")
        Catch
        End Try

        ''   ２）　【仮名】　科目金額ファイル　Ｍ_科目金額	 に項目を追加					
        ''											"内部取引_99"
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 内部取引_99 Money")
        Catch
        End Try
        ''											"内部取引_98"
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 内部取引_98 Money")
        Catch
        End Try
        ''											"内部取引_97"
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 内部取引_97 Money")
        Catch
        End Try
        ''											"内部取引_91"
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 内部取引_91 Money")
        Catch
        End Try


        ''											"課税収入_111"
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_111 Money")
        Catch
        End Try
        ''											"課税収入_112"
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_112 Money")
        Catch
        End Try
        ''											"課税収入_113"
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_113 Money")
        Catch
        End Try
        ''											"課税収入_114"
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_114 Money")
        Catch
        End Try
        ''											"課税収入_115"
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 課税収入_115 Money")
        Catch
        End Try

        ''											"不課税_05"
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 不課税_05 Money")
        Catch
        End Try

        ''											"前年度内部取引_99"
        Try
            ' The previous-year internal transaction columns are added only to M_科目金額, not to the
            ' balance, work or budget tables.
            DB.Execute("ALTER TABLE M_科目金額 ADD 前年度内部取引_99 Money")
        Catch
        End Try
        ''											"前年度内部取引_98"
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 前年度内部取引_98 Money")
        Catch
        End Try
        ''											"前年度内部取引_97"
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 前年度内部取引_97 Money")
        Catch
        End Try
        ''											"前年度内部取引_91"
        Try
            DB.Execute("ALTER TABLE M_科目金額 ADD 前年度内部取引_91 Money")
        Catch
        End Try

        ''   ３）　　仮名】　科目金額ファイル	 Ｍ_科目金額	 更新				
        ''												（項目が存在しない場合はレコードの更新は出来ません）
        ''											"内部取引_99"
        Try
            ' These UPDATEs are not tied to whether the ALTER just added the column. They run on
            ' every pass and turn any NULL present at that moment into 0, and only where the
            ' column exists; otherwise the failure is ignored.
            DB.Execute("UPDATE M_科目金額 SET 内部取引_99 = 0 WHERE 内部取引_99 IS NULL")
        Catch
        End Try
        ''											"内部取引_98"
        Try
            DB.Execute("UPDATE M_科目金額 SET 内部取引_98 = 0 WHERE 内部取引_98 IS NULL")
        Catch
        End Try
        ''											"内部取引_97"
        Try
            DB.Execute("UPDATE M_科目金額 SET 内部取引_97 = 0 WHERE 内部取引_97 IS NULL")
        Catch
        End Try
        ''											"内部取引_91"
        Try
            DB.Execute("UPDATE M_科目金額 SET 内部取引_91 = 0 WHERE 内部取引_91 IS NULL")
        Catch
        End Try

        ''											"課税収入_111"
        Try
            DB.Execute("UPDATE M_科目金額 SET 課税収入_111 = 0 WHERE 課税収入_111 IS NULL")
        Catch
        End Try
        ''											"課税収入_112"
        Try
            DB.Execute("UPDATE M_科目金額 SET 課税収入_112 = 0 WHERE 課税収入_112 IS NULL")
        Catch
        End Try
        ''											"課税収入_113"
        Try
            DB.Execute("UPDATE M_科目金額 SET 課税収入_113 = 0 WHERE 課税収入_113 IS NULL")
        Catch
        End Try
        ''											"課税収入_114"
        Try
            DB.Execute("UPDATE M_科目金額 SET 課税収入_114 = 0 WHERE 課税収入_114 IS NULL")
        Catch
        End Try
        ''											"課税収入_115"
        Try
            DB.Execute("UPDATE M_科目金額 SET 課税収入_115 = 0 WHERE 課税収入_115 IS NULL")
        Catch
        End Try

        ''											"不課税_05"
        Try
            DB.Execute("UPDATE M_科目金額 SET 不課税_05 = 0 WHERE 不課税_05 IS NULL")
        Catch
        End Try

        ''											"前年度内部取引_99"
        Try
            DB.Execute("UPDATE M_科目金額 SET 前年度内部取引_99 = 0 WHERE 前年度内部取引_99 IS NULL")
        Catch
        End Try
        ''											"前年度内部取引_98"
        Try
            DB.Execute("UPDATE M_科目金額 SET 前年度内部取引_98 = 0 WHERE 前年度内部取引_98 IS NULL")
        Catch
        End Try
        ''											"前年度内部取引_97"
        Try
            DB.Execute("UPDATE M_科目金額 SET 前年度内部取引_97 = 0 WHERE 前年度内部取引_97 IS NULL")
        Catch
        End Try
        ''											"前年度内部取引_91"
        Try
            DB.Execute("UPDATE M_科目金額 SET 前年度内部取引_91 = 0 WHERE 前年度内部取引_91 IS NULL")
        Catch
        End Try

        ''   ４）　帳票印字ワーク　RPT_収入分類表	に項目を追加 				
        ''											"課税_111"
        Try
            ' The income report table receives only the 課税_111–115 codes here, with no internal
            ' transaction or 不課税_05 columns.
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_111 Money")
        Catch
        End Try
        ''											"課税_112"
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_112 Money")
        Catch
        End Try
        ''											"課税_113"
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_113 Money")
        Catch
        End Try
        ''											"課税_114"
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_114 Money")
        Catch
        End Try
        ''											"課税_115"
        Try
            DB.Execute("ALTER TABLE RPT_収入分類表 ADD 課税_115 Money")
        Catch
        End Try

        ''   ５）　帳票印字ワーク　RPT_収入分類表	 更新				
        ''												（項目が存在しない場合はレコードの更新は出来ません）
        ''											"課税_111"
        Try
            ' Zeroes only rows whose value is NULL, leaving existing amounts unchanged.
            DB.Execute("UPDATE RPT_収入分類表 SET 課税_111 = 0 WHERE 課税_111 IS NULL")
        Catch
        End Try
        ''											"課税_112"
        Try
            DB.Execute("UPDATE RPT_収入分類表 SET 課税_112 = 0 WHERE 課税_112 IS NULL")
        Catch
        End Try
        ''											"課税_113"
        Try
            DB.Execute("UPDATE RPT_収入分類表 SET 課税_113 = 0 WHERE 課税_113 IS NULL")
        Catch
        End Try
        ''											"課税_114"
        Try
            DB.Execute("UPDATE RPT_収入分類表 SET 課税_114 = 0 WHERE 課税_114 IS NULL")
        Catch
        End Try
        ''											"課税_115"
        Try
            DB.Execute("UPDATE RPT_収入分類表 SET 課税_115 = 0 WHERE 課税_115 IS NULL")
        Catch
        End Try

        ''   ６）　集計ワーク　T_集計	　に項目を追加
        ''											"内部取引_99"
        Try
            ' T_集計 receives the same internal transaction, 課税収入_111–115 and 不課税_05 set as H_残高.
            DB.Execute("ALTER TABLE T_集計 ADD 内部取引_99 Money")
        Catch
        End Try
        ''											"内部取引_98"
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 内部取引_98 Money")
        Catch
        End Try
        ''											"内部取引_97"
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 内部取引_97 Money")
        Catch
        End Try
        ''											"内部取引_91"
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 内部取引_91 Money")
        Catch
        End Try

        ''											"課税収入_111"
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_111 Money")
        Catch
        End Try
        ''											"課税収入_112"
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_112 Money")
        Catch
        End Try
        ''											"課税収入_113"
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_113 Money")
        Catch
        End Try
        ''											"課税収入_114"
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_114 Money")
        Catch
        End Try
        ''											"課税収入_115"
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 課税収入_115 Money")
        Catch
        End Try

        ''											"不課税_05"
        Try
            DB.Execute("ALTER TABLE T_集計 ADD 不課税_05 Money")
        Catch
        End Try


        ''   ７）　　集計ワーク	　T_集計	 更新				
        ''												（項目が存在しない場合はレコードの更新は出来ません）
        ''											"内部取引_99"
        Try
            ' Unlike H_残高, the collection work table has all ten new columns zeroed where NULL.
            DB.Execute("UPDATE T_集計 SET 内部取引_99 = 0 WHERE 内部取引_99 IS NULL")
        Catch
        End Try
        ''											"内部取引_98"
        Try
            DB.Execute("UPDATE T_集計 SET 内部取引_98 = 0 WHERE 内部取引_98 IS NULL")
        Catch
        End Try
        ''											"内部取引_97"
        Try
            DB.Execute("UPDATE T_集計 SET 内部取引_97 = 0 WHERE 内部取引_97 IS NULL")
        Catch
        End Try
        ''											"内部取引_91"
        Try
            DB.Execute("UPDATE T_集計 SET 内部取引_91 = 0 WHERE 内部取引_91 IS NULL")
        Catch
        End Try

        ''											"課税収入_111"
        Try
            DB.Execute("UPDATE T_集計 SET 課税収入_111 = 0 WHERE 課税収入_111 IS NULL")
        Catch
        End Try
        ''											"課税収入_112"
        Try
            DB.Execute("UPDATE T_集計 SET 課税収入_112 = 0 WHERE 課税収入_112 IS NULL")
        Catch
        End Try
        ''											"課税収入_113"
        Try
            DB.Execute("UPDATE T_集計 SET 課税収入_113 = 0 WHERE 課税収入_113 IS NULL")
        Catch
        End Try
        ''											"課税収入_114"
        Try
            DB.Execute("UPDATE T_集計 SET 課税収入_114 = 0 WHERE 課税収入_114 IS NULL")
        Catch
        End Try
        ''											"課税収入_115"
        Try
            DB.Execute("UPDATE T_集計 SET 課税収入_115 = 0 WHERE 課税収入_115 IS NULL")
        Catch
        End Try

        ''											"不課税_05"
        Try
            DB.Execute("UPDATE T_集計 SET 不課税_05 = 0 WHERE 不課税_05 IS NULL")
        Catch
        End Try

        ''   ８）　科目ファイル		Ｍ_科目　に項目　基準科目 と 本則/簡易課税区分 & 就労関連 を追加	
        ''											"基準科目"
        Try
            ' Five Integer columns are added to M_科目 and none of them is zeroed afterwards, so
            ' existing accounts hold NULL in 基準科目, the two tax class columns and both 就労 flags.
            DB.Execute("ALTER TABLE M_科目 ADD 基準科目 Integer")
        Catch
        End Try
        ''											"本則消費税区分"
        Try
            DB.Execute("ALTER TABLE M_科目 ADD 本則消費税区分 Integer")
        Catch
        End Try
        ''											"簡易消費税区分"
        Try
            DB.Execute("ALTER TABLE M_科目 ADD 簡易消費税区分 Integer")
        Catch
        End Try
        ''											　"就労フラグ1"
        Try
            DB.Execute("ALTER TABLE M_科目 ADD 就労フラグ1 Integer")
        Catch
        End Try
        ''											　"就労フラグ2"
        Try
            DB.Execute("ALTER TABLE M_科目 ADD 就労フラグ2 Integer")
        Catch
        End Try

        ''   ９）　施設経理区分マスタ　M_施設経理区分　に項目　就労科目使用　を追加	
        Try
            ' Added without any UPDATE, so existing facility rows hold NULL in 就労科目使用.
            DB.Execute("ALTER TABLE M_施設経理区分 ADD 就労科目使用 Integer")
        Catch
        End Try

        ''   １０）　予算テーブル　M_予算　に項目を追加
        ''											"内部取引_99"
        Try
            ' The budget table receives only the four internal transaction columns, each zeroed
            ' below where NULL.
            DB.Execute("ALTER TABLE M_予算 ADD 内部取引_99 Money")
        Catch
        End Try
        ''											"内部取引_98"
        Try
            DB.Execute("ALTER TABLE M_予算 ADD 内部取引_98 Money")
        Catch
        End Try
        ''											"内部取引_97"
        Try
            DB.Execute("ALTER TABLE M_予算 ADD 内部取引_97 Money")
        Catch
        End Try
        ''											"内部取引_91"
        Try
            DB.Execute("ALTER TABLE M_予算 ADD 内部取引_91 Money")
        Catch
        End Try

        ''   １１）　予算テーブル　M_予算　更新（内部取引科目）				
        ''												（項目が存在しない場合はレコードの更新は出来ません）
        ''											"内部取引_99"
        Try
            ' The same unconditional zeroing pattern as for M_科目金額.
            DB.Execute("UPDATE M_予算 SET 内部取引_99 = 0 WHERE 内部取引_99 IS NULL")
        Catch
        End Try
        ''											"内部取引_98"
        Try
            DB.Execute("UPDATE M_予算 SET 内部取引_98 = 0 WHERE 内部取引_98 IS NULL")
        Catch
        End Try
        ''											"内部取引_97"
        Try
            DB.Execute("UPDATE M_予算 SET 内部取引_97 = 0 WHERE 内部取引_97 IS NULL")
        Catch
        End Try
        ''											"内部取引_91"
        Try
            DB.Execute("UPDATE M_予算 SET 内部取引_91 = 0 WHERE 内部取引_91 IS NULL")
        Catch
        End Try

        ' ============================================================================
        '     月次試算表追加
        '     > RPT_月次貸借対照表の名称変更
        '     > M_科目.月次貸借対照_集計先 の名称変更 
        ' ============================================================================
        ClassMdbUtils.RenameTable(DB, "RPT_月次賃借対照表", "RPT_月次貸借対照表")
        ' The RenameTable call just above and this RenameField call run outside any Try in this
        ' method. Whatever they raise is not caught here; it would leave DB_Update before revision
        ' 1 is written, and every later step would be skipped for that run.
        ClassMdbUtils.RenameField(DB, "M_科目", "月次賃借対照_集計先", "月次貸借対照_集計先")

        ' On a rerun this sets the stored number back to 1, and the later steps then raise it
        ' again. If one of them throws, the table keeps the number of the last step that
        ' completed.
        updateVersion(DB, 1)

        ' Returning 1 is what makes DB_Update go on to Version_1, since 1 < DB_VERSION.
        Return 1

    End Function

End Module
