-- A few branches; the fees are the transfer charges per amount band.
INSERT INTO T_銀行マスタ VALUES (1, '0001', 'みずほ銀行', 'ﾐｽﾞﾎ', '001', '東京営業部', 'ﾄｳｷﾖｳ', 220, 440, 660);
INSERT INTO T_銀行マスタ VALUES (2, '0005', '三菱ＵＦＪ銀行', 'ﾐﾂﾋﾞｼﾕ-ｴﾌｼﾞｴｲ', '001', '本店', 'ﾎﾝﾃﾝ', 154, 154, 154);
INSERT INTO T_銀行マスタ VALUES (3, '0009', '三井住友銀行', 'ﾐﾂｲｽﾐﾄﾓ', '001', '本店営業部', 'ﾎﾝﾃﾝ', 165, 165, 330);
INSERT INTO T_銀行マスタ VALUES (4, '9900', 'ゆうちょ銀行', 'ﾕｳﾁﾖ', '019', '〇一九店', 'ｾﾞﾛｲﾁｷﾕｳ', 145, 145, 145);
