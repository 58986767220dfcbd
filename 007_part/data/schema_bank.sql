-- Schema of 銀行マスタ.mdb (BankMasterPath, the folder of the main file): one row per bank branch.
CREATE TABLE T_銀行マスタ (
  銀行ID LONG,
  銀行番号 TEXT(4),
  銀行名 TEXT(30),
  銀行ﾌﾘｶﾞﾅ TEXT(30),
  支店番号 TEXT(3),
  支店名 TEXT(30),
  支店ﾌﾘｶﾞﾅ TEXT(30),
  振込10000円未満 MONEY,
  振込30000円未満 MONEY,
  振込30000円以上 MONEY
);
