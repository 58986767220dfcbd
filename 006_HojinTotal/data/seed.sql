-- The rows DB_Update writes when it creates M_就労分類 (ModuleSyurou.SyurouBunrui); the shipped schema
-- already has the table, so they are written here.
INSERT INTO M_就労分類 (就労分類ID, 就労分類名称, 就労分類短縮) VALUES (1, '就労移行支援', '就労移行支援');
INSERT INTO M_就労分類 (就労分類ID, 就労分類名称, 就労分類短縮) VALUES (2, '就労継続支援Ａ型', '就労支援Ａ型');
INSERT INTO M_就労分類 (就労分類ID, 就労分類名称, 就労分類短縮) VALUES (3, '就労継続支援Ｂ型', '就労支援Ｂ型');
