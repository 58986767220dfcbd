' Brings an existing database's schema up to the layout the rest of the program reads. It creates
' missing tables, adds missing columns, moves data out of superseded columns before dropping them,
' fills NULLs with zero, and seeds one lookup table. Most steps first ask the shared connection DB
' for schema metadata through TableExist, FieldExist or FieldType, so each change runs only when
' the database lacks it. Most DDL sits in a Try with an empty Catch, so a failed step is skipped
' silently and the next one runs. The NULL backfill, the move out of M_予算 and one ALTER on M_施設情報
' have no Try, so an error there leaves DB_Update and skips every later step.
Option Strict Off
Option Explicit On

Module ModuleDB_Update

    ''' <summary>
    ''' Runs every upgrade step in a fixed order. Columns are added before the NULL backfill UPDATEs
    ''' that name them, and each new column exists before data is copied into it. The method can be
    ''' called on a database of any age, because each step checks for itself.
    ''' </summary>
    Sub DB_Update()

        '   バージョン履歴テーブル作成

        If TableExist("T_バージョン履歴") = False Then
            Try
                DB.Execute("CREATE TABLE T_バージョン履歴(ID INTEGER,Version INTEGER)")
            Catch
            End Try
        End If

        ' T_取込履歴に処理年度のフィールド追加
        If TableExist("T_取込履歴") = False Then
            Try
                DB.Execute("CREATE TABLE T_取込履歴(ID SHORT, 施設名 TEXT(50), 取込み日付 DateTime, 処理年度 TEXT(20))")
            Catch
            End Try
        Else
            If FieldExist("T_取込履歴", "処理年度") = False Then
                Try
                    DB.Execute("ALTER TABLE T_取込履歴 ADD 処理年度 TEXT(20)")
                Catch
                End Try
            End If
        End If

        '   グループに印刷タイトル追加

        If FieldExist("M_グループ", "印刷タイトル") = False Then
            Try
                DB.Execute("ALTER TABLE M_グループ ADD 印刷タイトル TEXT(50)")
            Catch
            End Try
        End If

        '   基本情報に消費税区分を追加

        If FieldExist("M_基本情報", "消費税区分") = False Then
            Try
                DB.Execute("ALTER TABLE M_基本情報 ADD 消費税区分 LONG")
            Catch
            End Try
        End If
        ' Each column is checked on its own. A table that already has 消費税区分 but not 課税区分を使う gets
        ' only the column it lacks.
        If FieldExist("M_基本情報", "課税区分を使う") = False Then
            Try
                DB.Execute("ALTER TABLE M_基本情報 ADD 課税区分を使う LONG")
            Catch
            End Try
        End If
        '   施設情報に短縮名を追加
        If FieldExist("M_施設情報", "短縮名") = False Then
            Try
                DB.Execute("ALTER TABLE M_施設情報 ADD 短縮名 TEXT(20)")
            Catch
            End Try
        End If
        '   施設情報に事業区分を追加
        If FieldExist("M_施設情報", "事業区分") = False Then
            Try
                DB.Execute("ALTER TABLE M_施設情報 ADD 事業区分 LONG")
            Catch
            End Try
        End If
        '   施設情報に消費税区分を追加
        If FieldExist("M_施設情報", "消費税区分") = False Then
            Try
                DB.Execute("ALTER TABLE M_施設情報 ADD 消費税区分 LONG")
            Catch
            End Try
        End If
        '   施設情報に課税区分を使うを追加
        If FieldExist("M_施設情報", "課税区分を使う") = False Then
            ' Unlike the steps around it, this ALTER has no Try. An error here propagates to the
            ' caller and no later step runs.
            DB.Execute("ALTER TABLE M_施設情報 ADD 課税区分を使う LONG")
        End If

        '   科目に基準科目を追加

        If FieldExist("M_科目", "基準科目") = False Then
            Try
                DB.Execute("ALTER TABLE M_科目 ADD 基準科目 LONG")
            Catch
            End Try
        End If
        '   科目に消費税区分を追加
        If FieldExist("M_科目", "消費税区分") = False Then
            Try
                DB.Execute("ALTER TABLE M_科目 ADD 消費税区分 LONG")
            Catch
            End Try
        End If
        '   科目に本則消費税区分を追加
        If FieldExist("M_科目", "本則消費税区分") = False Then
            Try
                DB.Execute("ALTER TABLE M_科目 ADD 本則消費税区分 LONG")
            Catch
            End Try
        End If
        '   科目に簡易消費税区分を追加
        If FieldExist("M_科目", "簡易消費税区分") = False Then
            Try
                DB.Execute("ALTER TABLE M_科目 ADD 簡易消費税区分 LONG")
            Catch
            End Try
        End If
        '   科目に就労フラグ1を追加
        If FieldExist("M_科目", "就労フラグ1") = False Then
            Try
                DB.Execute("ALTER TABLE M_科目 ADD 就労フラグ1 LONG")
            Catch
            End Try
        End If
        '   科目に就労フラグ2を追加
        If FieldExist("M_科目", "就労フラグ2") = False Then
            Try
                DB.Execute("ALTER TABLE M_科目 ADD 就労フラグ2 LONG")
            Catch
            End Try
        End If
        '   科目に月次貸借対照_集計先を追加
        If FieldExist("M_科目", "月次貸借対照_集計先") = False Then
            ' Moves data from the column 月次賃借対照_集計先 to 月次貸借対照_集計先. The new column is added first,
            ' the values are copied, and only then is the old column dropped. Dropping before the
            ' copy would lose the data. The block is entered only while the new column is missing,
            ' so the move happens once.
            Try
                DB.Execute("ALTER TABLE M_科目 ADD 月次貸借対照_集計先 LONG")
            Catch
            End Try
            If FieldExist("M_科目", "月次賃借対照_集計先") = True Then
                Try
                    DB.Execute("UPDATE M_科目 SET 月次貸借対照_集計先 = 月次賃借対照_集計先")
                Catch
                End Try
                Try
                    DB.Execute("ALTER TABLE M_科目 DROP 月次賃借対照_集計先")
                Catch
                End Try
            End If
        End If

        '   残高の内部取引を追加

        If FieldExist("M_残高", "内部取引_91") = False Then
            ' Four internal-transaction columns, suffixed 91, 99, 98 and 97, are guarded one by
            ' one. A partly upgraded M_残高 receives only the ones it lacks.
            Try
                DB.Execute("ALTER TABLE M_残高 ADD 内部取引_91 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_残高", "内部取引_99") = False Then
            Try
                DB.Execute("ALTER TABLE M_残高 ADD 内部取引_99 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_残高", "内部取引_98") = False Then
            Try
                DB.Execute("ALTER TABLE M_残高 ADD 内部取引_98 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_残高", "内部取引_97") = False Then
            Try
                DB.Execute("ALTER TABLE M_残高 ADD 内部取引_97 MONEY")
            Catch
            End Try
        End If
        '   残高の内部取引を差額として追加
        If FieldExist("M_残高", "式内部取引_91差額") = False Then
            Try
                DB.Execute("ALTER TABLE M_残高 ADD 式内部取引_91差額 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_残高", "式内部取引_99差額") = False Then
            Try
                DB.Execute("ALTER TABLE M_残高 ADD 式内部取引_99差額 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_残高", "式内部取引_98差額") = False Then
            Try
                DB.Execute("ALTER TABLE M_残高 ADD 式内部取引_98差額 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_残高", "式内部取引_97差額") = False Then
            Try
                DB.Execute("ALTER TABLE M_残高 ADD 式内部取引_97差額 MONEY")
            Catch
            End Try
        End If

        '   収入分類表に課税を追加

        If FieldExist("M_収入分類表", "課税_111") = False Then
            ' Taxable amount columns 課税_111 to 課税_115 are added to M_収入分類表. 課税_116 and the
            ' four-digit series are added further down.
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_111 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_112") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_112 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_113") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_113 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_114") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_114 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_115") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_115 MONEY")
            Catch
            End Try
        End If

        '   予算の内部取引集計を追加

        If FieldExist("M_予算", "予算内部取引_91集計") = False Then
            ' The budget table gets the same 91/99/98/97 pattern. It has one set of aggregate (集計)
            ' columns and one set of difference (差額) columns.
            Try
                DB.Execute("ALTER TABLE M_予算 ADD 予算内部取引_91集計 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_予算", "予算内部取引_99集計") = False Then
            Try
                DB.Execute("ALTER TABLE M_予算 ADD 予算内部取引_99集計 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_予算", "予算内部取引_98集計") = False Then
            Try
                DB.Execute("ALTER TABLE M_予算 ADD 予算内部取引_98集計 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_予算", "予算内部取引_97集計") = False Then
            Try
                DB.Execute("ALTER TABLE M_予算 ADD 予算内部取引_97集計 MONEY")
            Catch
            End Try
        End If
        '   予算の内部取引を差額として追加
        If FieldExist("M_予算", "予算内部取引_91差額") = False Then
            Try
                DB.Execute("ALTER TABLE M_予算 ADD 予算内部取引_91差額 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_予算", "予算内部取引_99差額") = False Then
            Try
                DB.Execute("ALTER TABLE M_予算 ADD 予算内部取引_99差額 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_予算", "予算内部取引_98差額") = False Then
            Try
                DB.Execute("ALTER TABLE M_予算 ADD 予算内部取引_98差額 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_予算", "予算内部取引_97差額") = False Then
            Try
                DB.Execute("ALTER TABLE M_予算 ADD 予算内部取引_97差額 MONEY")
            Catch
            End Try
        End If

        ' A column added by ALTER TABLE holds NULL in rows that already existed. These UPDATEs set
        ' such rows to 0 so readers see a number. They run on every call and only touch rows that
        ' are still NULL, so a repeat run changes nothing already filled. None of them has a Try,
        ' so an UPDATE against an absent table or column throws out of DB_Update.
        DB.Execute("UPDATE M_科目 SET 基準科目 = 0 WHERE 基準科目 IS NULL")
        DB.Execute("UPDATE M_科目 SET 本則消費税区分 = 0 WHERE 本則消費税区分 IS NULL")
        DB.Execute("UPDATE M_科目 SET 簡易消費税区分 = 0 WHERE 簡易消費税区分 IS NULL")
        DB.Execute("UPDATE M_科目 SET 消費税区分 = 0 WHERE 消費税区分 IS NULL")
        DB.Execute("UPDATE M_科目 SET 就労フラグ1 = 0 WHERE 就労フラグ1 IS NULL")
        DB.Execute("UPDATE M_科目 SET 就労フラグ2 = 0 WHERE 就労フラグ2 IS NULL")
        DB.Execute("UPDATE M_残高 SET 内部取引_97 = 0 WHERE 内部取引_97 IS NULL")
        DB.Execute("UPDATE M_残高 SET 内部取引_98 = 0 WHERE 内部取引_98 IS NULL")
        DB.Execute("UPDATE M_残高 SET 内部取引_99 = 0 WHERE 内部取引_99 IS NULL")
        DB.Execute("UPDATE M_残高 SET 式内部取引_99差額 = 0 WHERE 式内部取引_99差額 IS NULL")
        DB.Execute("UPDATE M_残高 SET 式内部取引_98差額 = 0 WHERE 式内部取引_98差額 IS NULL")
        DB.Execute("UPDATE M_残高 SET 式内部取引_97差額 = 0 WHERE 式内部取引_97差額 IS NULL")
        DB.Execute("UPDATE M_施設情報 SET 消費税区分 = 0 WHERE 消費税区分 IS NULL")
        ' M_前年度残高 is not created or altered in this module. These updates rely on its columns
        ' already being present.
        DB.Execute("UPDATE M_前年度残高 SET 前年度内部取引_99集計 = 0 WHERE 前年度内部取引_99集計 IS NULL")
        DB.Execute("UPDATE M_前年度残高 SET 前年度内部取引_98集計 = 0 WHERE 前年度内部取引_98集計 IS NULL")
        DB.Execute("UPDATE M_前年度残高 SET 前年度内部取引_97集計 = 0 WHERE 前年度内部取引_97集計 IS NULL")
        DB.Execute("UPDATE M_前年度残高 SET 前年度内部取引_91集計 = 0 WHERE 前年度内部取引_91集計 IS NULL")
        DB.Execute("UPDATE M_前年度残高 SET 前年度内部取引_99差額残高 = 0 WHERE 前年度内部取引_99差額残高 IS NULL")
        DB.Execute("UPDATE M_前年度残高 SET 前年度内部取引_98差額残高 = 0 WHERE 前年度内部取引_98差額残高 IS NULL")
        DB.Execute("UPDATE M_前年度残高 SET 前年度内部取引_97差額残高 = 0 WHERE 前年度内部取引_97差額残高 IS NULL")
        DB.Execute("UPDATE M_前年度残高 SET 前年度内部取引_91差額残高 = 0 WHERE 前年度内部取引_91差額残高 IS NULL")

        ' Moves 前年度残高 from M_予算 into M_前年度残高. The GROUP BY covers all four selected columns, so
        ' duplicate rows collapse into one. For example, two budget rows with the same 固定コード,
        ' 施設Code and 事業区分 and an amount of 1000 produce one inserted row; rows that differ only in
        ' amount stay separate. The INSERT has no column list, so the four values land in
        ' M_前年度残高's columns by position.
        If FieldExist("M_予算", "前年度残高") = True Then
            Dim SQL As New System.Text.StringBuilder
            SQL.AppendLine("INSERT INTO M_前年度残高")
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_予算.固定コード,")
            SQL.AppendLine("  M_予算.施設Code,")
            SQL.AppendLine("  M_予算.事業区分,")
            SQL.AppendLine("  M_予算.前年度残高")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_予算")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_予算.前年度残高 IS NOT NULL")
            SQL.AppendLine("GROUP BY")
            SQL.AppendLine("  M_予算.固定コード,")
            SQL.AppendLine("  M_予算.施設Code,")
            SQL.AppendLine("  M_予算.事業区分,")
            SQL.AppendLine("  M_予算.前年度残高")
            ' This INSERT has no Try. If it fails, the DROP below is never reached, the column
            ' stays in M_予算, and the move is attempted again on the next run.
            DB.Execute(SQL.ToString)
            ' Dropping the column ends the move. FieldExist returns False afterwards, so this
            ' block never runs twice.
            DB.Execute("ALTER TABLE M_予算 DROP 前年度残高")
        End If

        ' The target column 区分短縮名 is added before the copy below, whether or not 印刷タイトル exists, so
        ' the UPDATE always has somewhere to write.
        If FieldExist("M_施設情報", "区分短縮名") = False Then
            Try
                DB.Execute("ALTER TABLE M_施設情報 ADD 区分短縮名 TEXT(30)")
            Catch
            End Try
        End If
        ' 印刷タイトル's values are copied into 区分短縮名 and then the column is dropped. The block stops
        ' running once 印刷タイトル is gone.
        If FieldExist("M_施設情報", "印刷タイトル") = True Then
            Try
                DB.Execute("UPDATE M_施設情報 set 区分短縮名 = 印刷タイトル")
            Catch
            End Try
            Try
                DB.Execute("ALTER TABLE M_施設情報 DROP 印刷タイトル")
            Catch
            End Try
        End If
        ' FieldType returns False only when グループデータ exists and its ADO type differs from
        ' adVarWChar. Only in that case is the column converted to LONGTEXT. A missing column
        ' makes FieldType return True, so no ALTER COLUMN is attempted.
        If FieldType("M_グループ", "グループデータ", ADODB.DataTypeEnum.adVarWChar) = False Then
            Dim SQL As New System.Text.StringBuilder
            SQL.AppendLine("ALTER TABLE M_グループ ALTER COLUMN グループデータ LONGTEXT")
            Try
                DB.Execute(SQL.ToString)
            Catch ex As Exception
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_116") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_116 MONEY")
            Catch
            End Try
        End If

        If FieldExist("M_基本情報", "法人番号") = False Then
            Try
                DB.Execute("ALTER TABLE M_基本情報 ADD 法人番号 TEXT(30)")
            Catch
            End Try
        End If

        ' K_開示拠点 is created with no index. Its グループデータ column is MEMO.
        If TableExist("K_開示拠点") = False Then
            Dim SQL As New System.Text.StringBuilder
            SQL.AppendLine("CREATE TABLE K_開示拠点 (")
            SQL.AppendLine("  CODE INTEGER,")
            SQL.AppendLine("  グループ名 TEXT(255),")
            SQL.AppendLine("  グループデータ MEMO,")
            SQL.AppendLine("  種別 INTEGER,")
            SQL.AppendLine("  表示順番 INTEGER,")
            SQL.AppendLine("  グループ名_2 TEXT(255),")
            SQL.AppendLine("  分類 INTEGER")
            SQL.AppendLine(")")
            Try
                DB.Execute(SQL.ToString)
            Catch
            End Try
        End If

        ' The index is attempted even when the CREATE TABLE above failed. That error is also
        ' swallowed, so a missing table simply leaves no index.
        If TableExist("M_グループ就労") = False Then
            Dim WK_SQL As New System.Text.StringBuilder
            WK_SQL.AppendLine("CREATE TABLE M_グループ就労 (")
            WK_SQL.AppendLine("  Code INTEGER,")
            WK_SQL.AppendLine("  用紙サイズ INTEGER DEFAULT 0,")
            WK_SQL.AppendLine("  グループ名 VARCHAR(255),")
            WK_SQL.AppendLine("  就労分類 INTEGER,")
            WK_SQL.AppendLine("  グループデータ MEMO,")
            WK_SQL.AppendLine("  種別 INTEGER,")
            WK_SQL.AppendLine("  表示順番 INTEGER,")
            WK_SQL.AppendLine("  グループ名_2 VARCHAR(255),")
            WK_SQL.AppendLine("  印刷タイトル VARCHAR(255),")
            WK_SQL.AppendLine("  事業所名 VARCHAR(255)")
            WK_SQL.AppendLine(")")
            Try
                DB.Execute(WK_SQL.ToString)
            Catch ex As Exception
            End Try
            WK_SQL = New System.Text.StringBuilder
            WK_SQL.AppendLine("CREATE INDEX グループ就労_IDX ON M_グループ就労 (Code)")
            Try
                DB.Execute(WK_SQL.ToString)
            Catch ex As Exception

            End Try
        End If

        ' The table is seeded from SyurouBunrui only when it is first created. Entries added to
        ' SyurouBunrui later are never inserted into an existing M_就労分類.
        If TableExist("M_就労分類") = False Then
            Dim WK_SQL As New System.Text.StringBuilder
            WK_SQL.AppendLine("CREATE TABLE M_就労分類 (")
            WK_SQL.AppendLine("  就労分類ID INTEGER,")
            WK_SQL.AppendLine("  就労分類名称 VARCHAR(255),")
            WK_SQL.AppendLine("  就労分類短縮 VARCHAR(255)")
            WK_SQL.AppendLine(")")
            Try
                DB.Execute(WK_SQL.ToString)
            Catch ex As Exception
            End Try
            WK_SQL = New System.Text.StringBuilder
            WK_SQL.AppendLine("CREATE INDEX 就労分類ID_IDX ON M_就労分類 (就労分類ID)")
            Try
                DB.Execute(WK_SQL.ToString)
            Catch ex As Exception
            End Try
            Dim item As stSyurouBunrui
            ' Each item is inserted on its own with its own Try. One failing row does not stop the
            ' rest from being inserted.
            For Each item In SyurouBunrui

                WK_SQL = New System.Text.StringBuilder
                ' Single quotes in the name fields are doubled so they stay inside the SQL string
                ' literal; a value containing ' is written as ''. BunruiCode is concatenated
                ' without quotes, so it is written into the statement as a number.
                WK_SQL.AppendLine("INSERT INTO M_就労分類 (就労分類ID, 就労分類名称, 就労分類短縮) VALUES (" & item.BunruiCode & ",'" & Replace(item.BunruiName, "'", "''") & "','" & Replace(item.BunruiShortName, "'", "''") & "')")
                Try
                    DB.Execute(WK_SQL.ToString)
                Catch ex As Exception
                End Try

            Next

        End If

        ' The four-digit 課税_ series runs from 1101–1103 and on through groups 1111–1163. Each
        ' group has a last digit of 1 to 3, and each column is added only if missing.
        If FieldExist("M_収入分類表", "課税_1101") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1101 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1102") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1102 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1103") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1103 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1111") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1111 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1112") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1112 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1113") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1113 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1121") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1121 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1122") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1122 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1123") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1123 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1131") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1131 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1132") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1132 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1133") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1133 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1141") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1141 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1142") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1142 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1143") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1143 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1151") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1151 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1152") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1152 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1153") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1153 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1161") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1161 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1162") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1162 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_収入分類表", "課税_1163") = False Then
            Try
                DB.Execute("ALTER TABLE M_収入分類表 ADD 課税_1163 MONEY")
            Catch
            End Try
        End If

        ' Purchase columns in M_支出分類表 come in three variants, suffixed _8, _10 and _K8. Each is
        ' added for the 51, 61 and 71 categories, one guarded ALTER per column.
        If FieldExist("M_支出分類表", "課税売上に係る課税仕入_51_8") = False Then
            Try
                DB.Execute("ALTER TABLE M_支出分類表 ADD 課税売上に係る課税仕入_51_8 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_支出分類表", "課税売上に係る課税仕入_51_10") = False Then
            Try
                DB.Execute("ALTER TABLE M_支出分類表 ADD 課税売上に係る課税仕入_51_10 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_支出分類表", "課税売上に係る課税仕入_51_K8") = False Then
            Try
                DB.Execute("ALTER TABLE M_支出分類表 ADD 課税売上に係る課税仕入_51_K8 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_支出分類表", "非課税売上に係る課税仕入_61_8") = False Then
            Try
                DB.Execute("ALTER TABLE M_支出分類表 ADD 非課税売上に係る課税仕入_61_8 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_支出分類表", "非課税売上に係る課税仕入_61_10") = False Then
            Try
                DB.Execute("ALTER TABLE M_支出分類表 ADD 非課税売上に係る課税仕入_61_10 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_支出分類表", "非課税売上に係る課税仕入_61_K8") = False Then
            Try
                DB.Execute("ALTER TABLE M_支出分類表 ADD 非課税売上に係る課税仕入_61_K8 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_支出分類表", "共通課税仕入_71_8") = False Then
            Try
                DB.Execute("ALTER TABLE M_支出分類表 ADD 共通課税仕入_71_8 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_支出分類表", "共通課税仕入_71_10") = False Then
            Try
                DB.Execute("ALTER TABLE M_支出分類表 ADD 共通課税仕入_71_10 MONEY")
            Catch
            End Try
        End If
        If FieldExist("M_支出分類表", "共通課税仕入_71_K8") = False Then
            Try
                DB.Execute("ALTER TABLE M_支出分類表 ADD 共通課税仕入_71_K8 MONEY")
            Catch
            End Try
        End If
    End Sub

    ' テーブル存在チェック
    Private Function TableExist(ByVal TableName As String) As Boolean

        ' The restriction array is {catalog, schema, table name}. Nothing is passed for catalog
        ' and schema, so they are not filtered. Any returned row means the table exists.
        Dim REC As ADODB.Recordset
        REC = DB.OpenSchema(ADODB.SchemaEnum.adSchemaTables, New Object() {Nothing, Nothing, TableName})
        ' The Finally block closes the schema recordset even though both branches return from
        ' inside the Try.
        Try
            If REC.EOF = False Then Return True
            Return False
        Finally
            REC.Close()
        End Try

    End Function

    '   フィールド存在チェック
    Private Function FieldExist(ByVal TableName As String, ByVal FieldName As String) As Boolean

        Dim REC As New ADODB.Recordset
        ' The restriction array adds the column name as a fourth element. At least one row means
        ' the column exists in that table. The Recordset created on the line above is replaced
        ' right away by the one OpenSchema returns.
        REC = DB.OpenSchema(ADODB.SchemaEnum.adSchemaColumns, New Object() {Nothing, Nothing, TableName, FieldName})
        Try
            If REC.EOF = False Then Return True
            Return False
        Finally
            REC.Close()
        End Try

    End Function

    ' フィールドタイプチェック
    Private Function FieldType(ByVal TableName As String, ByVal FieldName As String, ByVal FieldEnum As ADODB.DataTypeEnum) As Boolean

        Dim REC As New ADODB.Recordset
        ' The schema is queried the same way as in FieldExist, but the column's DATA_TYPE is then
        ' compared with FieldEnum.
        REC = DB.OpenSchema(ADODB.SchemaEnum.adSchemaColumns, New Object() {Nothing, Nothing, TableName, FieldName})
        Try
            If REC.EOF = False Then
                ' DATA_TYPE comes back as an Object. Option Strict Off lets it be compared with
                ' the enum value through late binding.
                If REC.Fields("DATA_TYPE").Value = FieldEnum Then
                    Return True
                Else
                    Return False
                End If
            Else
                ' A missing column counts as a match. Callers treat True as needing no change, so
                ' no attempt is made to alter a column that is not there.
                Return True
            End If
        Finally
            REC.Close()
        End Try

    End Function

End Module
