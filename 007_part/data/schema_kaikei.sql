-- Schema of DB_KAIKEI.MDB (the main file of 007), at schema version 15 of
-- ModuleDatabase.DB_Update: every column its migrations add is already here and
-- バージョン says 15 (seed_kaikei.sql), so DB_Update finds nothing to do.
-- Types are Jet's DDL names, kept by SQLite as declared types: MONEY (Currency),
-- LONG/INTEGER (Long), BYTE, SINGLE, YESNO (stored -1/0), TEXT(n)/VARCHAR(n), MEMO, DATETIME.
-- MONEY and YESNO columns default to 0, as Access gives new Currency and Yes/No fields.
-- M_科目基本 and M_科目基本履歴 are not here: 005 (ModuleKamokuBase) and 007 (frmEnt_Keiri)
-- create them when they first need them.

CREATE TABLE M_科目 (
  ID LONG,
  固定コード LONG,
  科目コード LONG,
  表示コード LONG,
  フリガナ TEXT(60),
  科目名 TEXT(40),
  印刷科目名 TEXT(50),
  種別 LONG,
  経理区分 LONG,
  事業区分 LONG,
  印刷科目 LONG,
  表示区分 LONG,
  処理区分 INTEGER,
  借貸区分 BYTE,
  消費税区分 BYTE,
  集計先コード LONG,
  収支集計先コード LONG,
  事業集計先コード LONG,
  分類コード LONG,
  変更不可 YESNO DEFAULT 0,
  補助科目設定 YESNO DEFAULT 0,
  補助科目設定不可 YESNO DEFAULT 0,
  部門設定 YESNO DEFAULT 0,
  使用 YESNO DEFAULT 0,
  改ページ BYTE,
  税率 SINGLE,
  レベル LONG,
  親レコード YESNO DEFAULT 0,
  月次貸借対照_集計先 LONG,
  月次収支_集計先 LONG,
  月次事業_集計先 LONG,
  月次試算表_集計先 LONG,
  資金日計表_集計先 LONG,
  基準科目 INTEGER,
  本則消費税区分 INTEGER,
  簡易消費税区分 INTEGER,
  就労フラグ1 INTEGER,
  就労フラグ2 INTEGER
);

CREATE TABLE M_科目金額 (
  ID LONG,
  固定コード LONG,
  事業区分 LONG,
  期首残高 MONEY DEFAULT 0,
  残高 MONEY DEFAULT 0,
  現在残高 MONEY DEFAULT 0,
  前年度残高 MONEY DEFAULT 0,
  借方計 MONEY DEFAULT 0,
  貸方計 MONEY DEFAULT 0,
  借方累計 MONEY DEFAULT 0,
  貸方累計 MONEY DEFAULT 0,
  予算額1 MONEY DEFAULT 0,
  予算額2 MONEY DEFAULT 0,
  予算額3 MONEY DEFAULT 0,
  予算額4 MONEY DEFAULT 0,
  前年度予算額 MONEY DEFAULT 0,
  執行予算額 MONEY DEFAULT 0,
  仮想予算額 MONEY DEFAULT 0,
  未使用_00 MONEY DEFAULT 0,
  課税支出に係る特定収入_01 MONEY DEFAULT 0,
  使金不特定の特定収入_02 MONEY DEFAULT 0,
  特定収入以外の収入_03 MONEY DEFAULT 0,
  課税売上_11 MONEY DEFAULT 0,
  非課税売上_31 MONEY DEFAULT 0,
  課税売上に係る課税仕入_51 MONEY DEFAULT 0,
  非課税売上に係る課税仕入_61 MONEY DEFAULT 0,
  共通課税仕入_71 MONEY DEFAULT 0,
  課税支出外_81 MONEY DEFAULT 0,
  課税区分が未確定取引_90 MONEY DEFAULT 0,
  内部取引_99 MONEY DEFAULT 0,
  内部取引_98 MONEY DEFAULT 0,
  内部取引_97 MONEY DEFAULT 0,
  内部取引_91 MONEY DEFAULT 0,
  課税収入_111 MONEY DEFAULT 0,
  課税収入_112 MONEY DEFAULT 0,
  課税収入_113 MONEY DEFAULT 0,
  課税収入_114 MONEY DEFAULT 0,
  課税収入_115 MONEY DEFAULT 0,
  不課税_05 MONEY DEFAULT 0,
  課税収入_116 MONEY DEFAULT 0,
  課税収入_1101 MONEY DEFAULT 0,
  課税収入_1102 MONEY DEFAULT 0,
  課税収入_1103 MONEY DEFAULT 0,
  課税収入_1111 MONEY DEFAULT 0,
  課税収入_1112 MONEY DEFAULT 0,
  課税収入_1113 MONEY DEFAULT 0,
  課税収入_1121 MONEY DEFAULT 0,
  課税収入_1122 MONEY DEFAULT 0,
  課税収入_1123 MONEY DEFAULT 0,
  課税収入_1131 MONEY DEFAULT 0,
  課税収入_1132 MONEY DEFAULT 0,
  課税収入_1133 MONEY DEFAULT 0,
  課税収入_1141 MONEY DEFAULT 0,
  課税収入_1142 MONEY DEFAULT 0,
  課税収入_1143 MONEY DEFAULT 0,
  課税収入_1151 MONEY DEFAULT 0,
  課税収入_1152 MONEY DEFAULT 0,
  課税収入_1153 MONEY DEFAULT 0,
  課税収入_1161 MONEY DEFAULT 0,
  課税収入_1162 MONEY DEFAULT 0,
  課税収入_1163 MONEY DEFAULT 0,
  課税売上に係る課税仕入_51_8 MONEY DEFAULT 0,
  課税売上に係る課税仕入_51_10 MONEY DEFAULT 0,
  課税売上に係る課税仕入_51_K8 MONEY DEFAULT 0,
  非課税売上に係る課税仕入_61_8 MONEY DEFAULT 0,
  非課税売上に係る課税仕入_61_10 MONEY DEFAULT 0,
  非課税売上に係る課税仕入_61_K8 MONEY DEFAULT 0,
  共通課税仕入_71_8 MONEY DEFAULT 0,
  共通課税仕入_71_10 MONEY DEFAULT 0,
  共通課税仕入_71_K8 MONEY DEFAULT 0,
  前年度内部取引_99 MONEY DEFAULT 0,
  前年度内部取引_98 MONEY DEFAULT 0,
  前年度内部取引_97 MONEY DEFAULT 0,
  前年度内部取引_91 MONEY DEFAULT 0,
  手動内部取引 INTEGER
);

CREATE TABLE H_残高 (
  ID LONG,
  Year INTEGER,
  Month INTEGER,
  事業区分 LONG,
  固定コード LONG,
  科目名 TEXT(40),
  残高 MONEY DEFAULT 0,
  月借方合計 MONEY DEFAULT 0,
  月貸方合計 MONEY DEFAULT 0,
  借方累計 MONEY DEFAULT 0,
  貸方累計 MONEY DEFAULT 0,
  未使用_00 MONEY DEFAULT 0,
  課税支出に係る特定収入_01 MONEY DEFAULT 0,
  使金不特定の特定収入_02 MONEY DEFAULT 0,
  特定収入以外の収入_03 MONEY DEFAULT 0,
  課税売上_11 MONEY DEFAULT 0,
  非課税売上_31 MONEY DEFAULT 0,
  課税売上に係る課税仕入_51 MONEY DEFAULT 0,
  非課税売上に係る課税仕入_61 MONEY DEFAULT 0,
  共通課税仕入_71 MONEY DEFAULT 0,
  課税支出外_81 MONEY DEFAULT 0,
  課税区分が未確定取引_90 MONEY DEFAULT 0,
  内部取引_99 MONEY DEFAULT 0,
  内部取引_98 MONEY DEFAULT 0,
  内部取引_97 MONEY DEFAULT 0,
  内部取引_91 MONEY DEFAULT 0,
  課税収入_111 MONEY DEFAULT 0,
  課税収入_112 MONEY DEFAULT 0,
  課税収入_113 MONEY DEFAULT 0,
  課税収入_114 MONEY DEFAULT 0,
  課税収入_115 MONEY DEFAULT 0,
  不課税_05 MONEY DEFAULT 0,
  課税収入_116 MONEY DEFAULT 0,
  課税収入_1101 MONEY DEFAULT 0,
  課税収入_1102 MONEY DEFAULT 0,
  課税収入_1103 MONEY DEFAULT 0,
  課税収入_1111 MONEY DEFAULT 0,
  課税収入_1112 MONEY DEFAULT 0,
  課税収入_1113 MONEY DEFAULT 0,
  課税収入_1121 MONEY DEFAULT 0,
  課税収入_1122 MONEY DEFAULT 0,
  課税収入_1123 MONEY DEFAULT 0,
  課税収入_1131 MONEY DEFAULT 0,
  課税収入_1132 MONEY DEFAULT 0,
  課税収入_1133 MONEY DEFAULT 0,
  課税収入_1141 MONEY DEFAULT 0,
  課税収入_1142 MONEY DEFAULT 0,
  課税収入_1143 MONEY DEFAULT 0,
  課税収入_1151 MONEY DEFAULT 0,
  課税収入_1152 MONEY DEFAULT 0,
  課税収入_1153 MONEY DEFAULT 0,
  課税収入_1161 MONEY DEFAULT 0,
  課税収入_1162 MONEY DEFAULT 0,
  課税収入_1163 MONEY DEFAULT 0,
  課税売上に係る課税仕入_51_8 MONEY DEFAULT 0,
  課税売上に係る課税仕入_51_10 MONEY DEFAULT 0,
  課税売上に係る課税仕入_51_K8 MONEY DEFAULT 0,
  非課税売上に係る課税仕入_61_8 MONEY DEFAULT 0,
  非課税売上に係る課税仕入_61_10 MONEY DEFAULT 0,
  非課税売上に係る課税仕入_61_K8 MONEY DEFAULT 0,
  共通課税仕入_71_8 MONEY DEFAULT 0,
  共通課税仕入_71_10 MONEY DEFAULT 0,
  共通課税仕入_71_K8 MONEY DEFAULT 0
);

CREATE TABLE T_集計 (
  ID LONG,
  Year INTEGER,
  Month INTEGER,
  事業区分 LONG,
  固定コード LONG,
  科目コード LONG,
  借方計 MONEY DEFAULT 0,
  貸方計 MONEY DEFAULT 0,
  借方累計 MONEY DEFAULT 0,
  貸方累計 MONEY DEFAULT 0,
  未使用_00 MONEY DEFAULT 0,
  課税支出に係る特定収入_01 MONEY DEFAULT 0,
  使金不特定の特定収入_02 MONEY DEFAULT 0,
  特定収入以外の収入_03 MONEY DEFAULT 0,
  課税売上_11 MONEY DEFAULT 0,
  非課税売上_31 MONEY DEFAULT 0,
  課税売上に係る課税仕入_51 MONEY DEFAULT 0,
  非課税売上に係る課税仕入_61 MONEY DEFAULT 0,
  共通課税仕入_71 MONEY DEFAULT 0,
  課税支出外_81 MONEY DEFAULT 0,
  課税区分が未確定取引_90 MONEY DEFAULT 0,
  内部取引_99 MONEY DEFAULT 0,
  内部取引_98 MONEY DEFAULT 0,
  内部取引_97 MONEY DEFAULT 0,
  内部取引_91 MONEY DEFAULT 0,
  課税収入_111 MONEY DEFAULT 0,
  課税収入_112 MONEY DEFAULT 0,
  課税収入_113 MONEY DEFAULT 0,
  課税収入_114 MONEY DEFAULT 0,
  課税収入_115 MONEY DEFAULT 0,
  不課税_05 MONEY DEFAULT 0,
  課税収入_116 MONEY DEFAULT 0,
  課税収入_1101 MONEY DEFAULT 0,
  課税収入_1102 MONEY DEFAULT 0,
  課税収入_1103 MONEY DEFAULT 0,
  課税収入_1111 MONEY DEFAULT 0,
  課税収入_1112 MONEY DEFAULT 0,
  課税収入_1113 MONEY DEFAULT 0,
  課税収入_1121 MONEY DEFAULT 0,
  課税収入_1122 MONEY DEFAULT 0,
  課税収入_1123 MONEY DEFAULT 0,
  課税収入_1131 MONEY DEFAULT 0,
  課税収入_1132 MONEY DEFAULT 0,
  課税収入_1133 MONEY DEFAULT 0,
  課税収入_1141 MONEY DEFAULT 0,
  課税収入_1142 MONEY DEFAULT 0,
  課税収入_1143 MONEY DEFAULT 0,
  課税収入_1151 MONEY DEFAULT 0,
  課税収入_1152 MONEY DEFAULT 0,
  課税収入_1153 MONEY DEFAULT 0,
  課税収入_1161 MONEY DEFAULT 0,
  課税収入_1162 MONEY DEFAULT 0,
  課税収入_1163 MONEY DEFAULT 0,
  課税売上に係る課税仕入_51_8 MONEY DEFAULT 0,
  課税売上に係る課税仕入_51_10 MONEY DEFAULT 0,
  課税売上に係る課税仕入_51_K8 MONEY DEFAULT 0,
  非課税売上に係る課税仕入_61_8 MONEY DEFAULT 0,
  非課税売上に係る課税仕入_61_10 MONEY DEFAULT 0,
  非課税売上に係る課税仕入_61_K8 MONEY DEFAULT 0,
  共通課税仕入_71_8 MONEY DEFAULT 0,
  共通課税仕入_71_10 MONEY DEFAULT 0,
  共通課税仕入_71_K8 MONEY DEFAULT 0
);

CREATE TABLE TEMP_科目 (
  ID INTEGER,
  固定コード INTEGER,
  科目コード INTEGER,
  印刷科目名 TEXT(60),
  種別 INTEGER,
  事業区分 INTEGER,
  残高 MONEY DEFAULT 0,
  期首残高 MONEY DEFAULT 0,
  前年度残高 MONEY DEFAULT 0,
  前年度予算額 MONEY DEFAULT 0,
  予算_1 MONEY DEFAULT 0,
  予算_2 MONEY DEFAULT 0,
  予算_3 MONEY DEFAULT 0,
  予算_4 MONEY DEFAULT 0,
  前年度内部取引_99 MONEY DEFAULT 0,
  前年度内部取引_98 MONEY DEFAULT 0,
  前年度内部取引_97 MONEY DEFAULT 0,
  前年度内部取引_91 MONEY DEFAULT 0,
  未使用_00 MONEY DEFAULT 0,
  課税支出に係る特定収入_01 MONEY DEFAULT 0,
  使金不特定の特定収入_02 MONEY DEFAULT 0,
  特定収入以外の収入_03 MONEY DEFAULT 0,
  課税売上_11 MONEY DEFAULT 0,
  非課税売上_31 MONEY DEFAULT 0,
  課税売上に係る課税仕入_51 MONEY DEFAULT 0,
  非課税売上に係る課税仕入_61 MONEY DEFAULT 0,
  共通課税仕入_71 MONEY DEFAULT 0,
  課税支出外_81 MONEY DEFAULT 0,
  課税区分が未確定取引_90 MONEY DEFAULT 0,
  課税収入_111 MONEY DEFAULT 0,
  課税収入_112 MONEY DEFAULT 0,
  課税収入_113 MONEY DEFAULT 0,
  課税収入_114 MONEY DEFAULT 0,
  課税収入_115 MONEY DEFAULT 0,
  不課税_05 MONEY DEFAULT 0,
  課税収入_116 MONEY DEFAULT 0,
  執行予算額 MONEY DEFAULT 0,
  仮想予算額 MONEY DEFAULT 0,
  借方計 MONEY DEFAULT 0,
  貸方計 MONEY DEFAULT 0,
  借方累計 MONEY DEFAULT 0,
  貸方累計 MONEY DEFAULT 0,
  内部取引_99 MONEY DEFAULT 0,
  内部取引_98 MONEY DEFAULT 0,
  内部取引_97 MONEY DEFAULT 0,
  内部取引_91 MONEY DEFAULT 0,
  手動内部取引 MONEY DEFAULT 0,
  課税収入_1101 MONEY DEFAULT 0,
  課税収入_1102 MONEY DEFAULT 0,
  課税収入_1103 MONEY DEFAULT 0,
  課税収入_1111 MONEY DEFAULT 0,
  課税収入_1112 MONEY DEFAULT 0,
  課税収入_1113 MONEY DEFAULT 0,
  課税収入_1121 MONEY DEFAULT 0,
  課税収入_1122 MONEY DEFAULT 0,
  課税収入_1123 MONEY DEFAULT 0,
  課税収入_1131 MONEY DEFAULT 0,
  課税収入_1132 MONEY DEFAULT 0,
  課税収入_1133 MONEY DEFAULT 0,
  課税収入_1141 MONEY DEFAULT 0,
  課税収入_1142 MONEY DEFAULT 0,
  課税収入_1143 MONEY DEFAULT 0,
  課税収入_1151 MONEY DEFAULT 0,
  課税収入_1152 MONEY DEFAULT 0,
  課税収入_1153 MONEY DEFAULT 0,
  課税収入_1161 MONEY DEFAULT 0,
  課税収入_1162 MONEY DEFAULT 0,
  課税収入_1163 MONEY DEFAULT 0
);

CREATE TABLE M_経理区分 (
  Code LONG,
  区分名 TEXT(50)
);

CREATE TABLE M_施設経理区分 (
  Code LONG,
  区分名 TEXT(50),
  開始年月日 DATETIME,
  経理区分 LONG,
  指針区分 LONG,
  テーブル追加済み YESNO DEFAULT 0,
  印刷タイトル TEXT(50),
  決算処理中 YESNO DEFAULT 0,
  科目テーブル名 TEXT(50),
  就労科目使用 INTEGER,
  一括月次更新 INTEGER
);

CREATE TABLE M_月次締 (
  ID LONG,
  事業区分 LONG,
  Year INTEGER,
  Month INTEGER,
  処理フラグ YESNO DEFAULT 0,
  処理日 DATETIME
);

CREATE TABLE M_年次締 (
  事業区分 LONG
);

CREATE TABLE M_予算処理 (
  事業区分 LONG,
  予算Locked YESNO DEFAULT 0
);

CREATE TABLE M_予算 (
  事業区分 LONG,
  固定コード LONG,
  設定回数 INTEGER,
  予算額 MONEY DEFAULT 0,
  摘要 TEXT(60),
  手動内部取引 INTEGER,
  内部取引_99 MONEY DEFAULT 0,
  内部取引_98 MONEY DEFAULT 0,
  内部取引_97 MONEY DEFAULT 0,
  内部取引_91 MONEY DEFAULT 0,
  内部取引額_99 MONEY DEFAULT 0,
  内部取引額_98 MONEY DEFAULT 0,
  内部取引額_97 MONEY DEFAULT 0
);

CREATE TABLE S_科目登録 (
  ID LONG,
  Code LONG,
  事業区分 LONG,
  固定コード LONG,
  Memo TEXT(255)
);

CREATE TABLE M_仕訳伝票 (
  Code LONG,
  事業区分 LONG,
  伝票No LONG,
  伝票日付 DATETIME,
  詳細コード LONG,
  金額 MONEY DEFAULT 0,
  決裁日付 DATETIME,
  保留伝票 YESNO DEFAULT 0,
  本登録 YESNO DEFAULT 0,
  RecordLock YESNO DEFAULT 0,
  未払No LONG
);

CREATE TABLE M_仕訳伝票Sub (
  Code LONG,
  事業区分 LONG,
  伝票No LONG,
  RowID LONG,
  種別 INTEGER,
  借方固定コード LONG,
  借方科目コード LONG,
  借方税区分 INTEGER,
  借方税率 INTEGER,
  借方金額 MONEY DEFAULT 0,
  借方予算執行者ID LONG,
  貸方固定コード LONG,
  貸方科目コード LONG,
  貸方税区分 INTEGER,
  貸方税率 INTEGER,
  貸方金額 MONEY DEFAULT 0,
  貸方予算執行者ID LONG,
  摘要 TEXT(60)
);

CREATE TABLE M_元帳 (
  ID LONG,
  事業区分 LONG,
  伝票日付 DATETIME,
  伝票番号 LONG,
  借方科目 LONG,
  借方税区分 INTEGER,
  借方金額 MONEY DEFAULT 0,
  貸方科目 LONG,
  貸方税区分 INTEGER,
  貸方金額 MONEY DEFAULT 0,
  摘要 TEXT(60),
  振込済み YESNO DEFAULT 0,
  固定コード LONG,
  開始日付 DATETIME,
  終了日付 DATETIME,
  行番号 LONG,
  -- written by 再計算's 元帳転記 (ModuleReCalculation MoveMotocyou) from M_仕訳伝票Sub
  借方税率 INTEGER,
  貸方税率 INTEGER,
  借方予算執行者ID LONG,
  貸方予算執行者ID LONG
);

CREATE TABLE M_振込先 (
  ID LONG,
  事業区分 LONG,
  未払科目コード LONG,
  銀行コード LONG,
  支店コード TEXT(3),
  種別 INTEGER,
  区分 INTEGER,
  口座番号 TEXT(7),
  振込先口座 TEXT(7),
  受取人 TEXT(60),
  フリガナ TEXT(60),
  銀行科目コード LONG
);

CREATE TABLE M_摘要 (
  コード LONG,
  事業区分 LONG,
  摘要 TEXT(60),
  カナ分類 TEXT(10),
  適用科目 LONG
);

CREATE TABLE M_仕訳事例 (
  コード LONG,
  事業区分 LONG,
  フリガナ TEXT(60),
  説明 TEXT(60)
);

CREATE TABLE M_仕訳事例Sub (
  [Index] LONG,
  Row_Index LONG,
  借方固定コード LONG,
  借方科目コード LONG,
  借方税区分 INTEGER,
  借方税率 INTEGER,
  借方金額 MONEY DEFAULT 0,
  借方予算執行者ID LONG,
  貸方固定コード LONG,
  貸方科目コード LONG,
  貸方税区分 INTEGER,
  貸方税率 INTEGER,
  貸方金額 MONEY DEFAULT 0,
  貸方予算執行者ID LONG,
  摘要 TEXT(60)
);

CREATE TABLE M_自動仕訳 (
  Code LONG,
  Row LONG,
  Type INTEGER,
  IN固定コード_L LONG,
  IN固定コード_R LONG,
  OUT固定コード_L LONG,
  OUT固定コード_R LONG,
  Memo TEXT(255)
);

-- When AutoDen.txt was last read into M_自動仕訳 (frmEnt_CoData); dates yyyymmdd, times hhmmss.
CREATE TABLE M_自動仕訳履歴 (
  ID LONG,
  ファイル日付 LONG,
  ファイル時刻 LONG,
  更新日付 LONG,
  更新時刻 LONG
);

CREATE TABLE M_グループ (
  Code LONG,
  グループ名 TEXT(50),
  経理区分 MEMO,
  用紙サイズ INTEGER
);

CREATE TABLE M_グループ摘要 (
  Code LONG,
  グループID LONG,
  グループ名 TEXT(50),
  摘要ID LONG,
  摘要 TEXT(60)
);

CREATE TABLE M_月次一括未払 (
  未払年月 INTEGER NOT NULL,
  未払No LONG NOT NULL,
  登録区別 INTEGER,
  未払事業区分 INTEGER,
  伝票作成日 DATETIME,
  各金額合計 MONEY NOT NULL,
  摘要 VARCHAR(60)
);

CREATE TABLE M_月次一括未払入力明細 (
  未払No LONG NOT NULL,
  伝票No最小 LONG,
  RowID LONG NOT NULL,
  事業区分 INTEGER NOT NULL,
  事業区分印刷タイトル VARCHAR(50),
  借方固定コード LONG NOT NULL,
  借方科目コード INTEGER NOT NULL,
  借方科目名 VARCHAR(60),
  借方税区分 INTEGER,
  借方税率 INTEGER,
  借方金額 MONEY NOT NULL,
  貸方固定コード LONG NOT NULL,
  貸方科目コード INTEGER NOT NULL,
  貸方科目名 VARCHAR(60),
  貸方税区分 INTEGER,
  貸方税率 INTEGER,
  貸方金額 MONEY NOT NULL,
  摘要 VARCHAR(60),
  更新日付 DATETIME
);

CREATE TABLE R_LOG (
  LOG_NO INTEGER NOT NULL,
  COMPUTER_NAME TEXT(255),
  USER_NAME TEXT(255),
  OPTION_1 INTEGER,
  OPTION_2 INTEGER,
  UPDATE_DATE LONG,
  UPDATE_TIME LONG
);

CREATE TABLE バージョン (
  ID INTEGER NOT NULL,
  バージョン番号 INTEGER NOT NULL,
  更新日時 DATETIME NOT NULL
);

CREATE TABLE TEMP_日計表 (
  ID LONG,
  事業区分 INTEGER,
  固定コード LONG,
  借方金額 MONEY DEFAULT 0,
  貸方金額 MONEY DEFAULT 0
);

CREATE TABLE RPT_日計表伝票 (
  ID LONG,
  事業区分 INTEGER,
  印刷日付 DATETIME,
  固定コード LONG,
  科目コード LONG,
  科目名 TEXT(40),
  前月残 MONEY DEFAULT 0,
  発生借方 MONEY DEFAULT 0,
  発生貸方 MONEY DEFAULT 0,
  当月残 MONEY DEFAULT 0,
  借方合計 MONEY DEFAULT 0,
  貸方合計 MONEY DEFAULT 0,
  Page LONG
);

CREATE TABLE RPT_元帳 (
  ID LONG,
  月Code LONG,
  月タイトル TEXT(50),
  月文字列 TEXT(50),
  伝票日付 DATETIME,
  伝票番号 LONG,
  相手科目 TEXT(60),
  適用 TEXT(60),
  税区分 TEXT(20),
  借方金額 MONEY DEFAULT 0,
  貸方金額 MONEY DEFAULT 0,
  残高 MONEY DEFAULT 0,
  先月残高 MONEY DEFAULT 0,
  借方発生累計 MONEY DEFAULT 0,
  貸方発生累計 MONEY DEFAULT 0,
  相手科目コード INTEGER,
  処理区分 INTEGER,
  事業区分 LONG
);

CREATE INDEX IDX_ID ON RPT_元帳 (ID, 事業区分);

CREATE TABLE RPT_月次貸借対照表 (
  ID LONG,
  貸借種別 INTEGER,
  合計科目番号 LONG,
  合計科目名 TEXT(60),
  勘定科目番号 LONG,
  科目名 TEXT(60),
  補助科目番号 LONG,
  補助科目名 TEXT(60),
  補々助科目 TEXT(60),
  前回残高 MONEY DEFAULT 0,
  当月借方 MONEY DEFAULT 0,
  当月貸方 MONEY DEFAULT 0,
  残高 MONEY DEFAULT 0
);

CREATE TABLE RPT_グループ集計 (
  ID LONG,
  事業区分 LONG,
  固定コード LONG,
  集計先コード LONG,
  科目名 TEXT(60),
  金額_0 MONEY,
  金額_1 MONEY,
  金額_2 MONEY,
  金額_3 MONEY,
  金額_4 MONEY,
  金額_5 MONEY,
  金額_6 MONEY,
  金額_7 MONEY,
  金額_8 MONEY,
  金額_9 MONEY,
  金額_10 MONEY,
  金額_11 MONEY
);

CREATE TABLE RPT_予算 (
  ID LONG,
  事業区分 LONG,
  固定コード LONG,
  科目名 TEXT(60),
  当初予算 MONEY DEFAULT 0,
  前年予算 MONEY DEFAULT 0,
  比較額 MONEY DEFAULT 0
);

-- Column order follows the SELECT of ModuleCsv.BuildCSV_Tax.vb, which inserts without a column list.
CREATE TABLE RPT_収入分類表 (
  事業区分 LONG,
  Year INTEGER,
  Month INTEGER,
  TB MONEY,
  内部取引等除去 MONEY,
  内部取引等除去後TB MONEY,
  課税 MONEY,
  非課税 MONEY,
  不課税 MONEY,
  課税支出に係る特定収入 MONEY,
  使途不特定の特定収入 MONEY,
  特定収入以外の収入 MONEY,
  課税_111 MONEY,
  課税_112 MONEY,
  課税_113 MONEY,
  課税_114 MONEY,
  課税_115 MONEY,
  課税_116 MONEY,
  課税_1101 MONEY,
  課税_1102 MONEY,
  課税_1103 MONEY,
  課税_1111 MONEY,
  課税_1112 MONEY,
  課税_1113 MONEY,
  課税_1121 MONEY,
  課税_1122 MONEY,
  課税_1123 MONEY,
  課税_1131 MONEY,
  課税_1132 MONEY,
  課税_1133 MONEY,
  課税_1141 MONEY,
  課税_1142 MONEY,
  課税_1143 MONEY,
  課税_1151 MONEY,
  課税_1152 MONEY,
  課税_1153 MONEY,
  課税_1161 MONEY,
  課税_1162 MONEY,
  課税_1163 MONEY
);

CREATE TABLE RPT_支出分類表 (
  事業区分 LONG,
  Year INTEGER,
  Month INTEGER,
  TB MONEY,
  内部取引等除去 MONEY,
  内部取引等除去後TB MONEY,
  課税支出以外 MONEY,
  A課税収入にのみ要する支出 MONEY,
  B非課税収入にのみ要する支出 MONEY,
  Cいずれにも区分できない共通支出 MONEY,
  課税支出合計 MONEY,
  課税売上に係る課税仕入_51_8 MONEY,
  課税売上に係る課税仕入_51_10 MONEY,
  課税売上に係る課税仕入_51_K8 MONEY,
  非課税売上に係る課税仕入_61_8 MONEY,
  非課税売上に係る課税仕入_61_10 MONEY,
  非課税売上に係る課税仕入_61_K8 MONEY,
  共通課税仕入_71_8 MONEY,
  共通課税仕入_71_10 MONEY,
  共通課税仕入_71_K8 MONEY
);

-- ---------------------------------------------------------------------------
-- The saved queries of the Access file, as views. Columns that Jet named
-- "table.column" (a name taken by two tables of the query) keep that name.
-- ---------------------------------------------------------------------------

-- Current month per account: balance at the start of the month (M_科目金額)
-- plus this month's totals (T_集計), signed by 処理区分.
CREATE VIEW Q_集計金額_当 AS
SELECT
  M_科目金額.事業区分 AS 事業区分,
  M_科目.固定コード AS 固定コード,
  M_科目金額.残高 AS 残高,
  IFNULL(M_科目金額.残高, 0) AS 式残高,
  IFNULL(T_集計.借方計, 0) AS 式借方計,
  IFNULL(T_集計.貸方計, 0) AS 式貸方計,
  IFNULL(M_科目金額.残高, 0) + IFNULL(T_集計.借方計, 0) * M_科目.処理区分 - IFNULL(T_集計.貸方計, 0) * M_科目.処理区分 AS 式当月残
FROM
  (M_科目 INNER JOIN M_科目金額 ON (M_科目.固定コード = M_科目金額.固定コード) AND (M_科目.事業区分 = M_科目金額.事業区分))
  LEFT JOIN T_集計 ON (M_科目.固定コード = T_集計.固定コード) AND (M_科目.事業区分 = T_集計.事業区分);

-- Closed months per account from the month history H_残高.
CREATE VIEW Q_集計金額_前 AS
SELECT
  H_残高.事業区分 AS 事業区分,
  H_残高.固定コード AS 固定コード,
  H_残高.Year AS Year,
  H_残高.Month AS Month,
  H_残高.残高 AS 残高,
  IFNULL(H_残高.残高, 0) AS 式残高,
  IFNULL(H_残高.月借方合計, 0) AS 式借方計,
  IFNULL(H_残高.月貸方合計, 0) AS 式貸方計,
  IFNULL(H_残高.残高, 0) + IFNULL(H_残高.月借方合計, 0) * M_科目.処理区分 - IFNULL(H_残高.月貸方合計, 0) * M_科目.処理区分 AS 式当月残
FROM
  M_科目 INNER JOIN H_残高 ON (M_科目.固定コード = H_残高.固定コード) AND (M_科目.事業区分 = H_残高.事業区分);

-- Current balance per account: M_科目金額.残高 plus the sums of this month's T_集計.
CREATE VIEW Q_現在残高 AS
SELECT
  M_科目.固定コード AS "M_科目.固定コード",
  M_科目金額.事業区分 AS 事業区分,
  T_集計.Year AS Year,
  T_集計.Month AS Month,
  SUM(T_集計.借方計) AS 借方計の合計,
  IFNULL(SUM(T_集計.借方計), 0) AS 式借方合計,
  SUM(T_集計.貸方計) AS 貸方計の合計,
  IFNULL(SUM(T_集計.貸方計), 0) AS 式貸方合計,
  M_科目.処理区分 AS 処理区分,
  T_集計.固定コード AS "T_集計.固定コード",
  IFNULL(M_科目金額.残高, 0) + (IFNULL(SUM(T_集計.借方計), 0) - IFNULL(SUM(T_集計.貸方計), 0)) * M_科目.処理区分 AS 式現在残高,
  M_科目金額.事業区分 AS "M_科目金額.事業区分"
FROM
  (M_科目 INNER JOIN M_科目金額 ON (M_科目.固定コード = M_科目金額.固定コード) AND (M_科目.事業区分 = M_科目金額.事業区分))
  LEFT JOIN T_集計 ON (M_科目.固定コード = T_集計.固定コード) AND (M_科目.事業区分 = T_集計.事業区分)
GROUP BY
  M_科目.固定コード, M_科目金額.事業区分, T_集計.Year, T_集計.Month, M_科目.処理区分, T_集計.固定コード, M_科目金額.残高;

-- Accounts with their amounts, for the opening-balance entry.
CREATE VIEW Q_科目金額 AS
SELECT
  M_科目.事業区分 AS 事業区分,
  M_科目.固定コード AS 固定コード,
  M_科目.科目コード AS 科目コード,
  M_科目.科目名 AS 科目名,
  M_科目.親レコード AS 親レコード,
  M_科目金額.期首残高 AS 期首残高金額,
  M_科目金額.残高 AS 残高金額,
  M_科目金額.借方累計 AS 借方累計金額,
  M_科目金額.貸方累計 AS 貸方累計金額
FROM
  M_科目 INNER JOIN M_科目金額 ON (M_科目.固定コード = M_科目金額.固定コード) AND (M_科目.事業区分 = M_科目金額.事業区分);

-- The fund daily report's tree: accounts marked with 資金日計表_集計先, their
-- children (every top has at least one) and grandchildren by 集計先コード.
CREATE VIEW Q_資金日計表 AS
SELECT
  M_科目.事業区分 AS 事業区分,
  M_科目.事業区分 AS "M_科目.事業区分",
  M_科目.固定コード AS "M_科目.固定コード",
  M_科目.印刷科目名 AS "M_科目.印刷科目名",
  M_科目.処理区分 AS 処理区分,
  M_科目_1.固定コード AS "M_科目_1.固定コード",
  M_科目_1.印刷科目名 AS "M_科目_1.印刷科目名",
  M_科目_2.固定コード AS "M_科目_2.固定コード",
  M_科目_2.印刷科目名 AS "M_科目_2.印刷科目名"
FROM
  (M_科目 INNER JOIN M_科目 AS M_科目_1 ON (M_科目.固定コード = M_科目_1.集計先コード) AND (M_科目.事業区分 = M_科目_1.事業区分))
  LEFT JOIN M_科目 AS M_科目_2 ON (M_科目_1.固定コード = M_科目_2.集計先コード) AND (M_科目_1.事業区分 = M_科目_2.事業区分) AND (M_科目_2.使用 <> 0)
WHERE
  M_科目.資金日計表_集計先 > 0
  AND M_科目.使用 <> 0
  AND M_科目_1.使用 <> 0
ORDER BY
  M_科目.事業区分, M_科目.資金日計表_集計先, M_科目.表示コード, M_科目_1.表示コード, M_科目_2.表示コード;

-- Ledger totals per day and per parent of the debit and of the credit account.
CREATE VIEW Q_元帳2 AS
SELECT
  M_元帳.事業区分 AS 事業区分,
  M_元帳.伝票日付 AS 伝票日付,
  M_科目.集計先コード AS "M_科目.集計先コード",
  SUM(M_元帳.借方金額) AS 借方金額の合計,
  M_科目_1.集計先コード AS "M_科目_1.集計先コード",
  SUM(M_元帳.貸方金額) AS 貸方金額の合計
FROM
  (M_元帳 LEFT JOIN M_科目 ON (M_元帳.借方科目 = M_科目.固定コード) AND (M_元帳.事業区分 = M_科目.事業区分))
  LEFT JOIN M_科目 AS M_科目_1 ON (M_元帳.貸方科目 = M_科目_1.固定コード) AND (M_元帳.事業区分 = M_科目_1.事業区分)
GROUP BY
  M_元帳.事業区分, M_元帳.伝票日付, M_科目.集計先コード, M_科目_1.集計先コード;

-- Ledger lines credited to a payable account, with that account and its payee's bank account.
CREATE VIEW Q_月次支払明細書_1 AS
SELECT
  M_元帳.ID AS ID,
  M_元帳.事業区分 AS 事業区分,
  M_元帳.伝票日付 AS 伝票日付,
  M_元帳.伝票番号 AS 伝票番号,
  M_元帳.借方科目 AS 借方科目,
  M_元帳.貸方科目 AS 貸方科目,
  M_元帳.借方金額 AS 借方金額,
  M_元帳.貸方金額 AS 貸方金額,
  M_元帳.摘要 AS 摘要,
  M_元帳.振込済み AS 振込済み,
  M_科目.科目名 AS 科目名,
  M_科目.集計先コード AS 集計先コード,
  M_振込先.銀行科目コード AS 銀行科目コード
FROM
  (M_元帳 INNER JOIN M_科目 ON (M_元帳.貸方科目 = M_科目.固定コード) AND (M_元帳.事業区分 = M_科目.事業区分))
  LEFT JOIN M_振込先 ON (M_元帳.貸方科目 = M_振込先.未払科目コード) AND (M_元帳.事業区分 = M_振込先.事業区分);

-- Those lines summed per payee.
CREATE VIEW Q_月次支払明細書_2 AS
SELECT
  Q_月次支払明細書_1.事業区分 AS 事業区分,
  Q_月次支払明細書_1.貸方科目 AS 貸方科目,
  Q_月次支払明細書_1.集計先コード AS 集計先コード,
  Q_月次支払明細書_1.振込済み AS 振込済み,
  M_振込先.銀行科目コード AS 銀行科目コード,
  M_振込先.銀行コード AS 銀行コード,
  M_振込先.フリガナ AS フリガナ,
  M_振込先.区分 AS 区分,
  M_振込先.種別 AS 種別,
  M_振込先.口座番号 AS 口座番号,
  M_振込先.受取人 AS 受取人,
  SUM(Q_月次支払明細書_1.借方金額) AS 借方金額の合計
FROM
  Q_月次支払明細書_1 INNER JOIN M_振込先 ON (Q_月次支払明細書_1.貸方科目 = M_振込先.未払科目コード) AND (Q_月次支払明細書_1.事業区分 = M_振込先.事業区分)
GROUP BY
  Q_月次支払明細書_1.事業区分, Q_月次支払明細書_1.貸方科目, Q_月次支払明細書_1.集計先コード, Q_月次支払明細書_1.振込済み,
  M_振込先.銀行科目コード, M_振込先.銀行コード, M_振込先.フリガナ, M_振込先.区分, M_振込先.種別, M_振込先.口座番号, M_振込先.受取人;
