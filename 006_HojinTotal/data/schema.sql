-- Schema of hojin.mdb (006's only database), as ModuleDB_Update.DB_Update leaves it: every column
-- its steps add is already here and the columns it moves away (M_予算.前年度残高, M_施設情報.印刷タイトル,
-- M_科目.月次賃借対照_集計先) are not, so DB_Update only runs its NULL-to-0 updates.
-- Columns are those 006's SQL and Fields reads name. Types are Jet's DDL names, kept by SQLite as
-- declared types: MONEY (Currency), LONG/INTEGER, YESNO (stored -1/0), TEXT(n), DATETIME, and LONGTEXT
-- for MEMO (a declared type with TEXT in it keeps SQLite from turning "001001" into a number).
-- The account, balance, budget and tax tables are filled by the data import (データ取込) from the
-- Z*.CSV files that 007 writes.

CREATE TABLE M_基本情報 (
  Code LONG,
  法人名 TEXT(50),
  会計単位名 TEXT(50),
  郵便番号 TEXT(10),
  県名 TEXT(10),
  住所1 TEXT(50),
  住所2 TEXT(50),
  TEL TEXT(20),
  FAX TEXT(20),
  期首日 DATETIME,
  年表示 LONG,
  消費税区分 LONG,
  課税区分を使う LONG,
  法人番号 TEXT(30)
);

CREATE TABLE M_施設情報 (
  Code LONG,
  経理区分Code LONG,
  施設名 TEXT(50),
  経理区分名 TEXT(50),
  短縮名 TEXT(20),
  区分短縮名 TEXT(30),
  事業区分 LONG,
  消費税区分 LONG,
  課税区分を使う LONG
);

CREATE TABLE M_科目 (
  ID LONG,
  固定コード LONG,
  科目コード LONG,
  表示コード LONG,
  科目名 TEXT(40),
  印刷科目名 TEXT(50),
  種別 LONG,
  経理区分 LONG,
  事業区分 LONG,
  印刷科目 LONG,
  処理区分 INTEGER,
  集計先コード LONG,
  収支集計先コード LONG,
  事業集計先コード LONG,
  分類コード LONG,
  使用 YESNO DEFAULT 0,
  改ページ INTEGER,
  税率 SINGLE,
  レベル LONG,
  月次貸借対照_集計先 LONG,
  月次収支_集計先 LONG,
  月次事業_集計先 LONG,
  基準科目 LONG,
  消費税区分 LONG,
  本則消費税区分 LONG,
  簡易消費税区分 LONG,
  就労フラグ1 LONG,
  就労フラグ2 LONG
);

CREATE TABLE M_残高 (
  施設Code LONG,
  事業区分 LONG,
  固定コード LONG,
  Year LONG,
  Month LONG,
  前月残 MONEY DEFAULT 0,
  借方計 MONEY DEFAULT 0,
  貸方計 MONEY DEFAULT 0,
  残高 MONEY DEFAULT 0,
  内部取引_91 MONEY DEFAULT 0,
  内部取引_99 MONEY DEFAULT 0,
  内部取引_98 MONEY DEFAULT 0,
  内部取引_97 MONEY DEFAULT 0,
  式内部取引_91差額 MONEY DEFAULT 0,
  式内部取引_99差額 MONEY DEFAULT 0,
  式内部取引_98差額 MONEY DEFAULT 0,
  式内部取引_97差額 MONEY DEFAULT 0
);

CREATE TABLE M_予算 (
  固定コード LONG,
  施設Code LONG,
  事業区分 LONG,
  予算額 MONEY DEFAULT 0,
  執行予算額 MONEY DEFAULT 0,
  摘要 TEXT(50),
  内部取引_91 MONEY DEFAULT 0,
  内部取引_99 MONEY DEFAULT 0,
  内部取引_98 MONEY DEFAULT 0,
  内部取引_97 MONEY DEFAULT 0,
  予算内部取引_91集計 MONEY DEFAULT 0,
  予算内部取引_99集計 MONEY DEFAULT 0,
  予算内部取引_98集計 MONEY DEFAULT 0,
  予算内部取引_97集計 MONEY DEFAULT 0,
  予算内部取引_91差額 MONEY DEFAULT 0,
  予算内部取引_99差額 MONEY DEFAULT 0,
  予算内部取引_98差額 MONEY DEFAULT 0,
  予算内部取引_97差額 MONEY DEFAULT 0
);

-- The first four columns in this order: DB_Update's INSERT INTO M_前年度残高 SELECT has no column list.
CREATE TABLE M_前年度残高 (
  固定コード LONG,
  施設Code LONG,
  事業区分 LONG,
  前年度残高 MONEY DEFAULT 0,
  前年度内部取引_91集計 MONEY DEFAULT 0,
  前年度内部取引_99集計 MONEY DEFAULT 0,
  前年度内部取引_98集計 MONEY DEFAULT 0,
  前年度内部取引_97集計 MONEY DEFAULT 0,
  前年度内部取引_91差額残高 MONEY DEFAULT 0,
  前年度内部取引_99差額残高 MONEY DEFAULT 0,
  前年度内部取引_98差額残高 MONEY DEFAULT 0,
  前年度内部取引_97差額残高 MONEY DEFAULT 0
);

CREATE TABLE M_収入分類表 (
  施設Code LONG,
  事業区分 LONG,
  Year LONG,
  Month LONG,
  TB MONEY DEFAULT 0,
  内部取引等除去 MONEY DEFAULT 0,
  内部取引等除去後TB MONEY DEFAULT 0,
  課税 MONEY DEFAULT 0,
  非課税 MONEY DEFAULT 0,
  不課税 MONEY DEFAULT 0,
  課税支出に係る特定収入 MONEY DEFAULT 0,
  使途不特定の特定収入 MONEY DEFAULT 0,
  特定収入以外の収入 MONEY DEFAULT 0,
  課税_111 MONEY, 課税_112 MONEY, 課税_113 MONEY, 課税_114 MONEY, 課税_115 MONEY, 課税_116 MONEY,
  課税_1101 MONEY, 課税_1102 MONEY, 課税_1103 MONEY,
  課税_1111 MONEY, 課税_1112 MONEY, 課税_1113 MONEY,
  課税_1121 MONEY, 課税_1122 MONEY, 課税_1123 MONEY,
  課税_1131 MONEY, 課税_1132 MONEY, 課税_1133 MONEY,
  課税_1141 MONEY, 課税_1142 MONEY, 課税_1143 MONEY,
  課税_1151 MONEY, 課税_1152 MONEY, 課税_1153 MONEY,
  課税_1161 MONEY, 課税_1162 MONEY, 課税_1163 MONEY
);

CREATE TABLE M_支出分類表 (
  施設Code LONG,
  事業区分 LONG,
  Year LONG,
  Month LONG,
  TB MONEY DEFAULT 0,
  内部取引等除去 MONEY DEFAULT 0,
  内部取引等除去後TB MONEY DEFAULT 0,
  課税支出以外 MONEY DEFAULT 0,
  課税支出合計 MONEY DEFAULT 0,
  A課税収入にのみ要する支出 MONEY DEFAULT 0,
  B非課税収入にのみ要する支出 MONEY DEFAULT 0,
  Cいずれにも区分できない共通支出 MONEY DEFAULT 0,
  課税売上に係る課税仕入_51_8 MONEY, 課税売上に係る課税仕入_51_10 MONEY, 課税売上に係る課税仕入_51_K8 MONEY,
  非課税売上に係る課税仕入_61_8 MONEY, 非課税売上に係る課税仕入_61_10 MONEY, 非課税売上に係る課税仕入_61_K8 MONEY,
  共通課税仕入_71_8 MONEY, 共通課税仕入_71_10 MONEY, 共通課税仕入_71_K8 MONEY
);

CREATE TABLE M_簡易課税収入 (
  施設Code LONG,
  事業区分 LONG,
  固定コード LONG,
  処理年 LONG,
  処理月 LONG,
  課税1111 MONEY, 課税1112 MONEY, 課税1113 MONEY,
  課税1121 MONEY, 課税1122 MONEY, 課税1123 MONEY,
  課税1131 MONEY, 課税1132 MONEY, 課税1133 MONEY,
  課税1141 MONEY, 課税1142 MONEY, 課税1143 MONEY,
  課税1151 MONEY, 課税1152 MONEY, 課税1153 MONEY,
  課税1161 MONEY, 課税1162 MONEY, 課税1163 MONEY
);

-- 種別 is the aggregation number; rows with Code < 0 carry the group's column titles, 表示順番 0 the name.
CREATE TABLE M_グループ (
  Code LONG,
  用紙サイズ INTEGER DEFAULT 0,
  グループ名 TEXT(255),
  経理区分 LONG,
  グループデータ LONGTEXT,
  種別 INTEGER,
  表示順番 INTEGER,
  グループ名_2 TEXT(255),
  印刷タイトル TEXT(50)
);
CREATE INDEX グループ_IDX ON M_グループ (Code);

CREATE TABLE M_グループ就労 (
  Code INTEGER,
  用紙サイズ INTEGER DEFAULT 0,
  グループ名 VARCHAR(255),
  就労分類 INTEGER,
  グループデータ LONGTEXT,
  種別 INTEGER,
  表示順番 INTEGER,
  グループ名_2 VARCHAR(255),
  印刷タイトル VARCHAR(255),
  事業所名 VARCHAR(255)
);
CREATE INDEX グループ就労_IDX ON M_グループ就労 (Code);

CREATE TABLE M_就労分類 (
  就労分類ID INTEGER,
  就労分類名称 VARCHAR(255),
  就労分類短縮 VARCHAR(255)
);
CREATE INDEX 就労分類ID_IDX ON M_就労分類 (就労分類ID);

CREATE TABLE K_開示拠点 (
  CODE INTEGER,
  用紙サイズ INTEGER DEFAULT 0,
  グループ名 TEXT(255),
  グループデータ LONGTEXT,
  種別 INTEGER,
  表示順番 INTEGER,
  グループ名_2 TEXT(255),
  分類 INTEGER
);

CREATE TABLE M_集計 (
  施設ID LONG,
  経理区分ID LONG,
  出力 YESNO DEFAULT 0,
  種別 LONG
);

CREATE TABLE M_取込履歴 (
  FileName TEXT(255),
  Date TEXT(10),
  Time TEXT(8)
);

CREATE TABLE T_取込履歴 (ID SHORT, 施設名 TEXT(50), 取込み日付 DateTime, 処理年度 TEXT(20));

CREATE TABLE T_バージョン履歴 (ID INTEGER, Version INTEGER);
