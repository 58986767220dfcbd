Option Strict Off
Option Explicit On 

Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Module ModuleReport

    '--------------------------------------------------------------------------------
    '   機能：帳票番号、科目構成、科目条件を判断し、
    '       　該当する SQL文 を作成する
    '
    '   引数：Kaiji        ; 次年度繰越金処理用フラグ
    '         KaijiGroupNo ; 次年度繰越金処理時のグループNo
    '
    '   備考：Ｍ_科目 から 集計ベースで必要なフィールドをレコードセットする
    '       　科目含む場合は、構成(表示コード)順に並べる
    '--------------------------------------------------------------------------------
    Public Sub Public_GetKamokuKoteiCodeArry(Optional ByVal Kaiji As Boolean = False, Optional ByVal KaijiGroupNo As Integer = -1)

        Dim NoChangeSUM As Boolean
        Dim NoChangeMax, TmpKoteiCode As Integer
        Dim CurrentBunruiCode, HeadKoteiCode As Integer
        Dim TmpKoteiArry(,) As Integer
        Dim SisoToriNoTargetSql As System.Text.StringBuilder
        Dim SisoToriSql As System.Text.StringBuilder
        Dim L2 As Integer
        Dim SisetuInfoNext() As SISETU_KEIRI_CODE
        Dim SisoToriY, SisoToriZ As Integer
        Dim EndIndex As Integer
        Dim KamokuArrayCount As Integer
        Dim SisoToriPrintFlag As Boolean
        Dim NorsLB As Integer
        Dim TmpKamokuSt As String
        Dim KmkSS As Recordset
        Dim KmkRS As Recordset
        Dim SisoToriSt, SisoToriEd As Integer
        Dim SisoToriTrs(,) As Recordset
        Dim SqlBuilder As System.Text.StringBuilder
        Dim HeadIndex As Integer
        Dim TmpraryField(7) As String
        Dim Index(7) As Integer
        Dim TmpKamokuKind As Integer
        Dim SisoToriAb As Long
        Dim SisoToriTargetFlag As Boolean

        '科目条件用フィールド名配列設定
        If BaseInfo.repKamoku = 1 Then
            ' The queries for BaseInfo.repKamoku 1 select one table, so their field names carry no alias.
            TmpraryField(0) = ""
            TmpraryField(1) = ""
            TmpraryField(2) = ""
            TmpraryField(3) = ""
            TmpraryField(4) = ""
            TmpraryField(5) = ""
            TmpraryField(6) = ""
            TmpraryField(7) = ""
        Else
            ' The self-joined queries return the same column names under each alias. Fields are
            ' therefore looked up as alias plus name, and TmpraryField(L2) is the alias for depth
            ' L2.
            TmpraryField(0) = "M_科目."
            TmpraryField(1) = "M_科目_1."
            TmpraryField(2) = "M_科目_2."
            TmpraryField(3) = "M_科目_3."
            TmpraryField(4) = "M_科目_4."
            TmpraryField(5) = "M_科目_5."
            TmpraryField(6) = "M_科目_6."
            TmpraryField(7) = "M_科目_7."
        End If

        'M_科目用レコードセット作成
        SqlBuilder = New System.Text.StringBuilder()
        ' The full-table text is built first. Each case of the Select below replaces SqlBuilder
        ' with a new builder.
        SqlBuilder.AppendLine("SELECT * FROM M_科目")
        KmkRS = New ADODB.Recordset
        ' This opens a dynamic, read-only cursor on the shared connection DB.
        KmkRS.Open(SqlBuilder.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

        ' No case matches a BaseInfo.repKamoku outside 1 to 7. SqlBuilder then still holds the
        ' full-table text, and KmkSS opens that.
        Select Case BaseInfo.repKamoku

            'ﾌｫｰﾑ or 科目別計算書[1]
            Case 1
                SqlBuilder = New System.Text.StringBuilder()
                SqlBuilder.AppendLine("SELECT")
                ' The select list holds the fields the walk reads at level 0 with no prefix:
                ' 固定コード, 印刷科目名, 種別 and 基準科目. 表示コード is used only for the ORDER BY.
                SqlBuilder.AppendLine("  固定コード,")
                SqlBuilder.AppendLine("  表示コード,")
                SqlBuilder.AppendLine("  印刷科目名,")
                SqlBuilder.AppendLine("  種別,")
                SqlBuilder.AppendLine("  集計先コード,")
                SqlBuilder.AppendLine("  消費税区分,")
                SqlBuilder.AppendLine("  基準科目")
                SqlBuilder.AppendLine("FROM")
                SqlBuilder.AppendLine("  M_科目")
                SqlBuilder.AppendLine("WHERE")
                ' A flat list ordered by 表示コード, so each row is handled at level 0 only.
                SqlBuilder.AppendLine("  (固定コード < " & KAMOKU_KOTEI.KOTEI_300000 & ")")
                ' The OR merges two row sets into one list sorted by 表示コード: accounts below
                ' KOTEI_300000, and accounts whose 集計先コード is KOTEI_60000 or KOTEI_70000.
                SqlBuilder.AppendLine("  OR (集計先コード = " & KAMOKU_KOTEI.KOTEI_60000 & " OR 集計先コード = " & KAMOKU_KOTEI.KOTEI_70000 & ")")
                SqlBuilder.AppendLine("ORDER BY")
                SqlBuilder.AppendLine("  表示コード")

                '月次収支計算書[2] or 関わり組織別計算書[3]
            Case 2, 3
                SqlBuilder = New System.Text.StringBuilder()
                SqlBuilder.AppendLine("SELECT")
                ' 月次収支_集計先 marks the root accounts. The WHERE keeps roots with a value above 0,
                ' and the ORDER BY sorts the roots by it.
                SqlBuilder.AppendLine("  M_科目.月次収支_集計先,")
                SqlBuilder.AppendLine("  M_科目.固定コード,")
                SqlBuilder.AppendLine("  M_科目.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目.種別,")
                SqlBuilder.AppendLine("  M_科目.消費税区分,")
                SqlBuilder.AppendLine("  M_科目.基準科目,")
                SqlBuilder.AppendLine("  M_科目.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目.就労フラグ2,")
                ' Every level repeats 固定コード, 印刷科目名, 種別, 基準科目 and the two 就労フラグ fields. The walk
                ' finds them by alias plus name, so their order in the select list does not
                ' matter. A field missing at a level the walk reaches would fail the lookup.
                SqlBuilder.AppendLine("  M_科目_1.固定コード,")
                SqlBuilder.AppendLine("  M_科目_1.表示コード,")
                SqlBuilder.AppendLine("  M_科目_1.種別,")
                SqlBuilder.AppendLine("  M_科目_1.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_1.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_1.基準科目,")
                SqlBuilder.AppendLine("  M_科目_1.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目_1.就労フラグ2,")
                SqlBuilder.AppendLine("  M_科目_2.固定コード,")
                SqlBuilder.AppendLine("  M_科目_2.種別,")
                SqlBuilder.AppendLine("  M_科目_2.表示コード,")
                SqlBuilder.AppendLine("  M_科目_2.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_2.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_2.基準科目,")
                SqlBuilder.AppendLine("  M_科目_2.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目_2.就労フラグ2,")
                SqlBuilder.AppendLine("  M_科目_3.種別,")
                SqlBuilder.AppendLine("  M_科目_3.表示コード,")
                ' 式印刷科目名3 to 7 blank the name when 種別 > 1. The walk below reads 印刷科目名, not these.
                SqlBuilder.AppendLine("  IIf(M_科目_3.種別 > 1, Null, M_科目_3.印刷科目名) AS 式印刷科目名3,")
                SqlBuilder.AppendLine("  M_科目_3.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_3.固定コード,")
                SqlBuilder.AppendLine("  M_科目_3.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_3.基準科目,")
                SqlBuilder.AppendLine("  M_科目_3.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目_3.就労フラグ2,")
                SqlBuilder.AppendLine("  M_科目_4.種別,")
                SqlBuilder.AppendLine("  IIf(M_科目_4.種別 > 1, Null, M_科目_4.印刷科目名) AS 式印刷科目名4,")
                SqlBuilder.AppendLine("  M_科目_4.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_4.固定コード,")
                SqlBuilder.AppendLine("  M_科目_4.表示コード,")
                SqlBuilder.AppendLine("  M_科目_4.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_4.基準科目,")
                SqlBuilder.AppendLine("  M_科目_4.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目_4.就労フラグ2,")
                SqlBuilder.AppendLine("  M_科目_5.種別,")
                SqlBuilder.AppendLine("  M_科目_5.表示コード,")
                SqlBuilder.AppendLine("  IIf(M_科目_5.種別 > 1, Null, M_科目_5.印刷科目名) AS 式印刷科目名5,")
                SqlBuilder.AppendLine("  M_科目_5.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_5.固定コード,")
                SqlBuilder.AppendLine("  M_科目_5.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_5.基準科目,")
                SqlBuilder.AppendLine("  M_科目_5.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目_5.就労フラグ2,")
                SqlBuilder.AppendLine("  M_科目_6.種別,")
                SqlBuilder.AppendLine("  IIf(M_科目_6.種別 > 1, Null, M_科目_6.印刷科目名) AS 式印刷科目名6,")
                SqlBuilder.AppendLine("  M_科目_6.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_6.固定コード,")
                SqlBuilder.AppendLine("  M_科目_6.表示コード,")
                SqlBuilder.AppendLine("  M_科目_6.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_6.基準科目,")
                SqlBuilder.AppendLine("  M_科目_6.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目_6.就労フラグ2,")
                SqlBuilder.AppendLine("  M_科目_7.種別,")
                SqlBuilder.AppendLine("  IIf(M_科目_7.種別 > 1, Null, M_科目_7.印刷科目名) AS 式印刷科目名7,")
                SqlBuilder.AppendLine("  M_科目_7.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_7.固定コード,")
                SqlBuilder.AppendLine("  M_科目_7.表示コード,")
                SqlBuilder.AppendLine("  M_科目_7.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_7.基準科目,")
                SqlBuilder.AppendLine("  M_科目_7.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目_7.就労フラグ2")
                SqlBuilder.AppendLine("FROM")
                ' The INNER JOIN drops grouping rows that have no child. The LEFT JOINs let
                ' branches end early, with Null columns below. Ordering by each level's 表示コード
                ' keeps rows that share a parent next to each other. The change detection in the
                ' walk needs that order.
                SqlBuilder.AppendLine("  ((((((M_科目 INNER JOIN M_科目 AS M_科目_1 ON M_科目.固定コード = M_科目_1.収支集計先コード)")
                ' Each LEFT JOIN links a level to its children through 収支集計先コード. So a result row
                ' is one path from a root down through at most seven levels below it.
                SqlBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_2 ON M_科目_1.固定コード = M_科目_2.収支集計先コード)")
                SqlBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_3 ON M_科目_2.固定コード = M_科目_3.収支集計先コード)")
                SqlBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_4 ON M_科目_3.固定コード = M_科目_4.収支集計先コード)")
                SqlBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_5 ON M_科目_4.固定コード = M_科目_5.収支集計先コード)")
                SqlBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_6 ON M_科目_5.固定コード = M_科目_6.収支集計先コード)")
                ' Seven joins give eight levels. This matches TmpraryField(0 To 7) and an EndIndex
                ' of 7.
                SqlBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_7 ON M_科目_6.固定コード = M_科目_7.収支集計先コード")
                SqlBuilder.AppendLine("WHERE")
                SqlBuilder.AppendLine("  M_科目.月次収支_集計先 > 0")
                SqlBuilder.AppendLine("ORDER BY")
                ' Roots come out in 月次収支_集計先 order. Within a root, children follow 表示コード level by
                ' level, so all rows of one branch are contiguous.
                SqlBuilder.AppendLine("  M_科目.月次収支_集計先,")
                SqlBuilder.AppendLine("  M_科目_1.表示コード,")
                SqlBuilder.AppendLine("  M_科目_2.表示コード,")
                SqlBuilder.AppendLine("  M_科目_3.表示コード,")
                SqlBuilder.AppendLine("  M_科目_4.表示コード,")
                SqlBuilder.AppendLine("  M_科目_5.表示コード,")
                SqlBuilder.AppendLine("  M_科目_6.表示コード,")
                SqlBuilder.AppendLine("  M_科目_7.表示コード")

                '月次事業成果計算書[4]
            Case 4
                SqlBuilder = New System.Text.StringBuilder()
                SqlBuilder.AppendLine("SELECT")
                SqlBuilder.AppendLine("  M_科目.月次事業_集計先,")
                SqlBuilder.AppendLine("  M_科目.固定コード,")
                SqlBuilder.AppendLine("  M_科目.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目.種別,")
                SqlBuilder.AppendLine("  M_科目.消費税区分,")
                SqlBuilder.AppendLine("  M_科目.基準科目,")
                SqlBuilder.AppendLine("  M_科目.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目.就労フラグ2,")
                ' Each level lists the same field set as for 2 and 3, but without the 式印刷科目名
                ' expressions.
                SqlBuilder.AppendLine("  M_科目_1.固定コード,")
                SqlBuilder.AppendLine("  M_科目_1.表示コード,")
                SqlBuilder.AppendLine("  M_科目_1.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_1.種別,")
                SqlBuilder.AppendLine("  M_科目_1.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_1.基準科目,")
                SqlBuilder.AppendLine("  M_科目_1.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目_1.就労フラグ2,")
                SqlBuilder.AppendLine("  M_科目_2.固定コード,")
                SqlBuilder.AppendLine("  M_科目_2.表示コード,")
                SqlBuilder.AppendLine("  M_科目_2.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_2.種別,")
                SqlBuilder.AppendLine("  M_科目_2.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_2.基準科目,")
                SqlBuilder.AppendLine("  M_科目_2.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目_2.就労フラグ2,")
                SqlBuilder.AppendLine("  M_科目_3.固定コード,")
                SqlBuilder.AppendLine("  M_科目_3.表示コード,")
                SqlBuilder.AppendLine("  M_科目_3.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_3.種別,")
                SqlBuilder.AppendLine("  M_科目_3.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_3.基準科目,")
                SqlBuilder.AppendLine("  M_科目_3.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目_3.就労フラグ2,")
                SqlBuilder.AppendLine("  M_科目_4.固定コード,")
                SqlBuilder.AppendLine("  M_科目_4.表示コード,")
                SqlBuilder.AppendLine("  M_科目_4.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_4.種別,")
                SqlBuilder.AppendLine("  M_科目_4.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_4.基準科目,")
                SqlBuilder.AppendLine("  M_科目_4.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目_4.就労フラグ2,")
                SqlBuilder.AppendLine("  M_科目_5.固定コード,")
                SqlBuilder.AppendLine("  M_科目_5.表示コード,")
                SqlBuilder.AppendLine("  M_科目_5.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_5.種別,")
                SqlBuilder.AppendLine("  M_科目_5.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_5.基準科目,")
                SqlBuilder.AppendLine("  M_科目_5.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目_5.就労フラグ2,")
                SqlBuilder.AppendLine("  M_科目_6.固定コード,")
                SqlBuilder.AppendLine("  M_科目_6.表示コード,")
                SqlBuilder.AppendLine("  M_科目_6.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_6.種別,")
                SqlBuilder.AppendLine("  M_科目_6.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_6.基準科目,")
                SqlBuilder.AppendLine("  M_科目_6.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目_6.就労フラグ2,")
                SqlBuilder.AppendLine("  M_科目_7.固定コード,")
                SqlBuilder.AppendLine("  M_科目_7.表示コード,")
                SqlBuilder.AppendLine("  M_科目_7.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_7.種別,")
                SqlBuilder.AppendLine("  M_科目_7.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_7.基準科目,")
                SqlBuilder.AppendLine("  M_科目_7.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目_7.就労フラグ2")
                SqlBuilder.AppendLine("FROM")
                ' Same shape as the query above, following 事業集計先コード and 月次事業_集計先 instead.
                SqlBuilder.AppendLine("  ((((((M_科目 INNER JOIN M_科目 AS M_科目_1 ON M_科目.固定コード = M_科目_1.事業集計先コード)")
                ' Each LEFT JOIN links a level to its children through 事業集計先コード, so a row is one
                ' path from a root downward.
                SqlBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_2 ON M_科目_1.固定コード = M_科目_2.事業集計先コード)")
                SqlBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_3 ON M_科目_2.固定コード = M_科目_3.事業集計先コード)")
                SqlBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_4 ON M_科目_3.固定コード = M_科目_4.事業集計先コード)")
                SqlBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_5 ON M_科目_4.固定コード = M_科目_5.事業集計先コード)")
                SqlBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_6 ON M_科目_5.固定コード = M_科目_6.事業集計先コード)")
                SqlBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_7 ON M_科目_6.固定コード = M_科目_7.事業集計先コード")
                SqlBuilder.AppendLine("WHERE")
                ' Only roots with 月次事業_集計先 above 0 are returned, in that column's order.
                SqlBuilder.AppendLine("  (M_科目.月次事業_集計先 > 0)")
                SqlBuilder.AppendLine("ORDER BY")
                SqlBuilder.AppendLine("  M_科目.月次事業_集計先,")
                SqlBuilder.AppendLine("  M_科目_1.表示コード,")
                SqlBuilder.AppendLine("  M_科目_2.表示コード,")
                SqlBuilder.AppendLine("  M_科目_3.表示コード,")
                SqlBuilder.AppendLine("  M_科目_4.表示コード,")
                SqlBuilder.AppendLine("  M_科目_5.表示コード,")
                SqlBuilder.AppendLine("  M_科目_6.表示コード,")
                SqlBuilder.AppendLine("  M_科目_7.表示コード")

                '収入支出決算書[5]
            Case 5
                SqlBuilder = New System.Text.StringBuilder()
                SqlBuilder.AppendLine("SELECT")
                ' The query for 5 has two levels. The only flag field it returns is 就労フラグ1, so
                ' print types that read 就労フラグ2 cannot use it.
                SqlBuilder.AppendLine("  M_科目.固定コード,")
                SqlBuilder.AppendLine("  M_科目.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目.種別,")
                SqlBuilder.AppendLine("  M_科目.処理区分,")
                SqlBuilder.AppendLine("  M_科目.消費税区分,")
                SqlBuilder.AppendLine("  M_科目.基準科目,")
                ' The parent's 事業集計先コード is selected, and it is also the column the WHERE filters
                ' on.
                SqlBuilder.AppendLine("  M_科目.事業集計先コード,")
                SqlBuilder.AppendLine("  M_科目.就労フラグ1,")
                SqlBuilder.AppendLine("  M_科目_1.固定コード,")
                SqlBuilder.AppendLine("  M_科目_1.表示コード,")
                SqlBuilder.AppendLine("  M_科目_1.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_1.種別,")
                SqlBuilder.AppendLine("  M_科目_1.処理区分,")
                SqlBuilder.AppendLine("  M_科目_1.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_1.基準科目,")
                SqlBuilder.AppendLine("  M_科目_1.就労フラグ1")
                SqlBuilder.AppendLine("FROM")
                ' The LEFT JOIN keeps a parent with no child, with Null M_科目_1 columns. Such a row
                ' stops the walk at level 0.
                SqlBuilder.AppendLine("  (M_科目 LEFT JOIN M_科目 AS M_科目_1 ON M_科目.固定コード = M_科目_1.事業集計先コード)")
                SqlBuilder.AppendLine("WHERE")
                ' Parents are the accounts directly under either of the two codes written into
                ' this condition.
                SqlBuilder.AppendLine("  (M_科目.事業集計先コード = 300005")
                SqlBuilder.AppendLine("  OR M_科目.事業集計先コード = 600004)")
                SqlBuilder.AppendLine("ORDER BY")
                ' Rows are sorted by the child's 表示コード only. The walk treats a parent as new
                ' whenever its code differs from the parent code of the previous row.
                SqlBuilder.AppendLine("  M_科目_1.表示コード")

                '原価計算書[6]
            Case 6
                SqlBuilder = New System.Text.StringBuilder()
                SqlBuilder.AppendLine("SELECT")
                ' For 6 the query has two levels and carries 就労フラグ2 but not 就労フラグ1.
                SqlBuilder.AppendLine("  M_科目.固定コード,")
                SqlBuilder.AppendLine("  M_科目.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目.種別,")
                SqlBuilder.AppendLine("  M_科目.消費税区分,")
                SqlBuilder.AppendLine("  M_科目.基準科目,")
                SqlBuilder.AppendLine("  M_科目.就労フラグ2,")
                SqlBuilder.AppendLine("  M_科目_1.固定コード,")
                SqlBuilder.AppendLine("  M_科目_1.表示コード,")
                SqlBuilder.AppendLine("  M_科目_1.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_1.種別,")
                SqlBuilder.AppendLine("  M_科目_1.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_1.基準科目,")
                SqlBuilder.AppendLine("  M_科目_1.就労フラグ2")
                SqlBuilder.AppendLine("FROM")
                ' Only accounts under KOTEI_660001 with at least one child are returned.
                SqlBuilder.AppendLine("  (M_科目 INNER JOIN M_科目 AS M_科目_1 ON M_科目.固定コード = M_科目_1.事業集計先コード)")
                SqlBuilder.AppendLine("WHERE")
                ' Parents are the accounts directly under KOTEI_660001. Every row shares that
                ' 事業集計先コード, so the order is decided by the child's 表示コード.
                SqlBuilder.AppendLine("  M_科目.事業集計先コード = " & KAMOKU_KOTEI.KOTEI_660001)
                SqlBuilder.AppendLine("ORDER BY")
                SqlBuilder.AppendLine("  M_科目.事業集計先コード,")
                SqlBuilder.AppendLine("  M_科目_1.表示コード")

                '就労支援事業別事業活動計算書[7]
            Case 7
                SqlBuilder = New System.Text.StringBuilder()
                SqlBuilder.AppendLine("SELECT")
                ' For 7 the query has the same two-level shape and flag fields as for 6.
                SqlBuilder.AppendLine("  M_科目.固定コード,")
                SqlBuilder.AppendLine("  M_科目.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目.種別,")
                SqlBuilder.AppendLine("  M_科目.消費税区分,")
                SqlBuilder.AppendLine("  M_科目.基準科目,")
                SqlBuilder.AppendLine("  M_科目.就労フラグ2,")
                SqlBuilder.AppendLine("  M_科目_1.固定コード,")
                SqlBuilder.AppendLine("  M_科目_1.表示コード,")
                SqlBuilder.AppendLine("  M_科目_1.印刷科目名,")
                SqlBuilder.AppendLine("  M_科目_1.種別,")
                SqlBuilder.AppendLine("  M_科目_1.消費税区分,")
                SqlBuilder.AppendLine("  M_科目_1.基準科目,")
                SqlBuilder.AppendLine("  M_科目_1.就労フラグ2")
                SqlBuilder.AppendLine("FROM")
                SqlBuilder.AppendLine("  (M_科目 INNER JOIN M_科目 AS M_科目_1 ON M_科目.固定コード = M_科目_1.事業集計先コード)")
                SqlBuilder.AppendLine("WHERE")
                ' Parents are the accounts directly under KOTEI_600004.
                SqlBuilder.AppendLine("  (M_科目.事業集計先コード = " & KAMOKU_KOTEI.KOTEI_600004 & ")")
                ' KOTEI_600030 is left out as a parent.
                SqlBuilder.AppendLine("  AND (M_科目.固定コード <> " & KAMOKU_KOTEI.KOTEI_600030 & ")")
                SqlBuilder.AppendLine("ORDER BY")
                ' As for 5, the rows are sorted by the child's 表示コード only.
                SqlBuilder.AppendLine("  M_科目_1.表示コード")
        End Select

        '*****************************************************************************************************
        '                                  レコードセット作成
        '*****************************************************************************************************
        'レコードセットオブジェクトの作成
        KmkSS = New ADODB.Recordset

        'カーソルエンジンを開く
        KmkSS.CursorLocation = CursorLocationEnum.adUseServer
        ' A static server cursor lets RecordCount, MoveLast and MoveFirst work on the whole
        ' result.
        KmkSS.Open(SqlBuilder.ToString, DB, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)

        ' The Try covers the facility queries, the walk and the closing helper call. Its Finally
        ' closes KmkRS and KmkSS. The facility recordsets are closed after it.
        Try

            '印刷指示画面で計上した残高を出したかの判定からスタートする場合
            NotPrintFlag = False

            ' SisoToriTrs needs valid bounds even when no facility query runs. It is also passed
            ' to Public_GetJigyouKoteiCodeArry when BaseInfo.repUsed is True.
            ReDim SisoToriTrs(0, 0)
            ' SisoToriEd starts at 0 and is handed to Public_GetSisetuRecord together with
            ' SisoToriSt.
            SisoToriEd = 0

            ' The facility queries only decide whether an account is shown, and that check runs
            ' only when BaseInfo.repUsed is False.
            If BaseInfo.repUsed = False Then
                SisoToriSt = 0

                ' Each PrintType case picks a table (M_残高 or M_予算), the amount column to sum and
                ' the nonzero filter. A PrintType not listed here builds no facility query.
                Select Case PrintType
                    Case -1, 1
                        ' PrintType -1 and 1 sum 式内部取引_97差額. Their facilities always come from
                        ' BaseInfo.repGroupNO, whatever Kaiji is.
                        SisoToriSql = New System.Text.StringBuilder()
                        SisoToriSql.AppendLine("SELECT")
                        SisoToriSql.AppendLine("  M_残高.固定コード,")
                        ' IIf with IsNull turns a Null amount into 0 before SUM. The sum is named
                        ' 合計残高, which is the field the walk reads when CheckYosanPrintType() is
                        ' False.
                        SisoToriSql.AppendLine("  SUM(IIf(IsNull(M_残高.式内部取引_97差額),0,M_残高.式内部取引_97差額)) AS 合計残高")
                        SisoToriSql.AppendLine("FROM")
                        SisoToriSql.AppendLine("  M_残高")
                        ' The query is split around an open "WHERE (". SisoToriNoTargetSql starts
                        ' with the matching ")". Public_GetSisetuRecord must place its facility
                        ' condition between the two strings, or the SQL is not valid.
                        SisoToriSql.AppendLine("WHERE (")

                        SisoToriNoTargetSql = New System.Text.StringBuilder()
                        SisoToriNoTargetSql.AppendLine("  )")
                        ' Rows whose amount is 0 or Null fail this test, so every group that
                        ' remains holds a nonzero amount.
                        SisoToriNoTargetSql.AppendLine("  AND (M_残高.式内部取引_97差額<> 0)")
                        ' Balances are read for the report month only. The budget queries below
                        ' have no Year or Month condition.
                        SisoToriNoTargetSql.AppendLine("  AND (M_残高.Year = " & Year(BaseInfo.repDate) & ")")
                        SisoToriNoTargetSql.AppendLine("  AND (M_残高.Month = " & Month(BaseInfo.repDate) & ")")
                        SisoToriNoTargetSql.AppendLine("GROUP BY")
                        SisoToriNoTargetSql.AppendLine("  M_残高.固定コード,")
                        ' Grouping also by 施設Code, which is not selected, gives one row per
                        ' account and facility.
                        SisoToriNoTargetSql.AppendLine("  M_残高.施設Code")

                        ' This gives room for 257 facility entries, indexes 0 to 256.
                        SisetuInfoNext = New SISETU_KEIRI_CODE(256) {}

                        ' getSisetuInformation fills the array from the group's data. Its third
                        ' argument is True in every call in this method.
                        getSisetuInformation(GetAllGroupData(BaseInfo.repGroupNO), SisetuInfoNext, True)

                        ' Public_GetSisetuRecord takes the facility list, both SQL parts and the
                        ' two bounds. It fills SisoToriTrs, whose elements the walk filters by
                        ' account.
                        Public_GetSisetuRecord(SisetuInfoNext, SisoToriTrs, SisoToriSql.ToString, SisoToriNoTargetSql.ToString, SisoToriSt, SisoToriEd)

                    ' PrintType 2 sums 式内部取引_98差額. With Kaiji it takes its facilities from
                    ' GetKaijiAllGroupData(KaijiGroupNo).
                    Case 2

                        SisoToriSql = New System.Text.StringBuilder()
                        SisoToriSql.AppendLine("SELECT")
                        SisoToriSql.AppendLine("  M_残高.固定コード,")
                        SisoToriSql.AppendLine("  SUM(IIf(IsNull(M_残高.式内部取引_98差額),0,M_残高.式内部取引_98差額)) AS 合計残高")
                        SisoToriSql.AppendLine("FROM")
                        SisoToriSql.AppendLine("  M_残高")
                        SisoToriSql.AppendLine("WHERE (")

                        SisoToriNoTargetSql = New System.Text.StringBuilder()
                        SisoToriNoTargetSql.AppendLine("  )")
                        SisoToriNoTargetSql.AppendLine("  AND (M_残高.式内部取引_98差額<> 0)")
                        SisoToriNoTargetSql.AppendLine("  AND (M_残高.Year = " & Year(BaseInfo.repDate) & ")")
                        SisoToriNoTargetSql.AppendLine("  AND (M_残高.Month = " & Month(BaseInfo.repDate) & ")")
                        SisoToriNoTargetSql.AppendLine("GROUP BY")
                        SisoToriNoTargetSql.AppendLine("  M_残高.固定コード,")
                        SisoToriNoTargetSql.AppendLine("  M_残高.施設Code")

                        SisetuInfoNext = New SISETU_KEIRI_CODE(256) {}

                        ' With Kaiji, the facility list comes from KaijiGroupNo instead of
                        ' BaseInfo.repGroupNO.
                        If Kaiji = False Then
                            ' Without Kaiji the facilities come from BaseInfo.repGroupNO, as for
                            ' the print types that ignore Kaiji.
                            getSisetuInformation(GetAllGroupData(BaseInfo.repGroupNO), SisetuInfoNext, True)
                        Else
                            getSisetuInformation(GetKaijiAllGroupData(KaijiGroupNo), SisetuInfoNext, True)
                        End If

                        Public_GetSisetuRecord(SisetuInfoNext, SisoToriTrs, SisoToriSql.ToString, SisoToriNoTargetSql.ToString, SisoToriSt, SisoToriEd)

                    ' For these print types Kaiji picks the amount column: 式内部取引_99差額 without it,
                    ' plain 残高 with it.
                    Case -4, 3, 4, 13, 14, 15

                        ' 2007.06.25 一覧表印刷処理を流用
                        If Kaiji = False Then

                            SisoToriSql = New System.Text.StringBuilder()
                            SisoToriSql.AppendLine("SELECT")
                            SisoToriSql.AppendLine("  M_残高.固定コード,")
                            SisoToriSql.AppendLine("  SUM(IIf(IsNull(M_残高.式内部取引_99差額),0,M_残高.式内部取引_99差額)) AS 合計残高")
                            SisoToriSql.AppendLine("FROM")
                            SisoToriSql.AppendLine("  M_残高")
                            SisoToriSql.AppendLine("WHERE (")

                            SisoToriNoTargetSql = New System.Text.StringBuilder()
                            SisoToriNoTargetSql.AppendLine("  )")
                            SisoToriNoTargetSql.AppendLine("  AND (M_残高.式内部取引_99差額<> 0)")
                            SisoToriNoTargetSql.AppendLine("  AND (M_残高.Year = " & Year(BaseInfo.repDate) & ")")
                            SisoToriNoTargetSql.AppendLine("  AND (M_残高.Month = " & Month(BaseInfo.repDate) & ")")
                            SisoToriNoTargetSql.AppendLine("GROUP BY")
                            SisoToriNoTargetSql.AppendLine("  M_残高.固定コード,")
                            SisoToriNoTargetSql.AppendLine("  M_残高.施設Code")

                        Else

                            ' With Kaiji, the unadjusted 残高 column decides which accounts count,
                            ' not 式内部取引_99差額.
                            SisoToriSql = New System.Text.StringBuilder()
                            SisoToriSql.AppendLine("SELECT")
                            SisoToriSql.AppendLine("  M_残高.固定コード,")
                            ' The Kaiji variant keeps the name 合計残高, so the walk reads it the same
                            ' way.
                            SisoToriSql.AppendLine("  SUM(IIf(IsNull(M_残高.残高),0,M_残高.残高)) AS 合計残高")
                            SisoToriSql.AppendLine("FROM")
                            SisoToriSql.AppendLine("  M_残高")
                            SisoToriSql.AppendLine("WHERE (")

                            SisoToriNoTargetSql = New System.Text.StringBuilder()
                            SisoToriNoTargetSql.AppendLine("  )")
                            SisoToriNoTargetSql.AppendLine("  AND (M_残高.残高 <> 0)")
                            SisoToriNoTargetSql.AppendLine("  AND (M_残高.Year = " & Year(BaseInfo.repDate) & ")")
                            SisoToriNoTargetSql.AppendLine("  AND (M_残高.Month = " & Month(BaseInfo.repDate) & ")")
                            SisoToriNoTargetSql.AppendLine("GROUP BY")
                            SisoToriNoTargetSql.AppendLine("  M_残高.固定コード,")
                            SisoToriNoTargetSql.AppendLine("  M_残高.施設Code")

                        End If

                        SisetuInfoNext = New SISETU_KEIRI_CODE(256) {}

                        If Kaiji = False Then
                            getSisetuInformation(GetAllGroupData(BaseInfo.repGroupNO), SisetuInfoNext, True)
                        Else
                            getSisetuInformation(GetKaijiAllGroupData(KaijiGroupNo), SisetuInfoNext, True)
                        End If

                        Public_GetSisetuRecord(SisetuInfoNext, SisoToriTrs, SisoToriSql.ToString, SisoToriNoTargetSql.ToString, SisoToriSt, SisoToriEd)

                    ' PrintType 5 and 6 sum the plain 残高 column. For them Kaiji only changes the
                    ' facility group.
                    Case 5, 6

                        SisoToriSql = New System.Text.StringBuilder()
                        SisoToriSql.AppendLine("SELECT")
                        SisoToriSql.AppendLine("  M_残高.固定コード,")
                        SisoToriSql.AppendLine("  SUM(IIf(IsNull(M_残高.残高),0,M_残高.残高)) AS 合計残高")
                        SisoToriSql.AppendLine("FROM")
                        SisoToriSql.AppendLine("  M_残高")
                        SisoToriSql.AppendLine("WHERE (")

                        SisoToriNoTargetSql = New System.Text.StringBuilder()
                        SisoToriNoTargetSql.AppendLine("  )")
                        SisoToriNoTargetSql.AppendLine("  AND (M_残高.残高 <> 0)")
                        SisoToriNoTargetSql.AppendLine("  AND (M_残高.Year = " & Year(BaseInfo.repDate) & ")")
                        SisoToriNoTargetSql.AppendLine("  AND (M_残高.Month = " & Month(BaseInfo.repDate) & ")")
                        SisoToriNoTargetSql.AppendLine("GROUP BY")
                        SisoToriNoTargetSql.AppendLine("  M_残高.固定コード,")
                        SisoToriNoTargetSql.AppendLine("  M_残高.施設Code")

                        SisetuInfoNext = New SISETU_KEIRI_CODE(256) {}

                        If Kaiji = False Then
                            getSisetuInformation(GetAllGroupData(BaseInfo.repGroupNO), SisetuInfoNext, True)
                        Else
                            getSisetuInformation(GetKaijiAllGroupData(KaijiGroupNo), SisetuInfoNext, True)
                        End If

                        Public_GetSisetuRecord(SisetuInfoNext, SisoToriTrs, SisoToriSql.ToString, SisoToriNoTargetSql.ToString, SisoToriSt, SisoToriEd)

                    ' The budget print types read M_予算 and name the sum 合計予算, the field the walk
                    ' reads when CheckYosanPrintType() is True. Their query tails have no Year or
                    ' Month condition, so they are not limited to the report month.
                    Case 9

                        SisoToriSql = New System.Text.StringBuilder()
                        SisoToriSql.AppendLine("SELECT")
                        SisoToriSql.AppendLine("  M_予算.固定コード,")
                        SisoToriSql.AppendLine("  SUM(IIf(IsNull(M_予算.予算内部取引_97差額),0,M_予算.執行予算額)) AS 合計予算")
                        SisoToriSql.AppendLine("FROM")
                        SisoToriSql.AppendLine("  M_予算")
                        SisoToriSql.AppendLine("WHERE (")

                        SisoToriNoTargetSql = New System.Text.StringBuilder()
                        SisoToriNoTargetSql.AppendLine("  )")
                        ' Only budget rows with a nonzero 予算内部取引_97差額 are kept.
                        SisoToriNoTargetSql.AppendLine("  AND (M_予算.予算内部取引_97差額 <> 0)")
                        SisoToriNoTargetSql.AppendLine("GROUP BY")
                        SisoToriNoTargetSql.AppendLine("  M_予算.固定コード,")
                        SisoToriNoTargetSql.AppendLine("  M_予算.施設Code")

                        SisetuInfoNext = New SISETU_KEIRI_CODE(256) {}

                        getSisetuInformation(GetAllGroupData(BaseInfo.repGroupNO), SisetuInfoNext, True)

                        Public_GetSisetuRecord(SisetuInfoNext, SisoToriTrs, SisoToriSql.ToString, SisoToriNoTargetSql.ToString, SisoToriSt, SisoToriEd)

                    ' Print types 10, 18 and 21 filter on 予算内部取引_98差額.
                    Case 10, 18, 21

                        SisoToriSql = New System.Text.StringBuilder()
                        SisoToriSql.AppendLine("SELECT")
                        SisoToriSql.AppendLine("  M_予算.固定コード,")
                        SisoToriSql.AppendLine("  SUM(IIf(IsNull(M_予算.予算内部取引_98差額),0,M_予算.執行予算額)) AS 合計予算")
                        SisoToriSql.AppendLine("FROM")
                        SisoToriSql.AppendLine("  M_予算")
                        SisoToriSql.AppendLine("WHERE (")

                        SisoToriNoTargetSql = New System.Text.StringBuilder()
                        SisoToriNoTargetSql.AppendLine("  )")
                        SisoToriNoTargetSql.AppendLine("  AND (M_予算.予算内部取引_98差額 <> 0)")
                        SisoToriNoTargetSql.AppendLine("GROUP BY")
                        SisoToriNoTargetSql.AppendLine("  M_予算.固定コード,")
                        SisoToriNoTargetSql.AppendLine("  M_予算.施設Code")

                        SisetuInfoNext = New SISETU_KEIRI_CODE(256) {}

                        getSisetuInformation(GetAllGroupData(BaseInfo.repGroupNO), SisetuInfoNext, True)

                        Public_GetSisetuRecord(SisetuInfoNext, SisoToriTrs, SisoToriSql.ToString, SisoToriNoTargetSql.ToString, SisoToriSt, SisoToriEd)

                    ' Print types 11, 19 and 22 filter on 予算内部取引_99差額.
                    Case 11, 19, 22

                        SisoToriSql = New System.Text.StringBuilder()
                        SisoToriSql.AppendLine("SELECT")
                        SisoToriSql.AppendLine("  M_予算.固定コード,")
                        SisoToriSql.AppendLine("  SUM(IIf(IsNull(M_予算.予算内部取引_99差額),0,M_予算.執行予算額)) AS 合計予算")
                        SisoToriSql.AppendLine("FROM")
                        SisoToriSql.AppendLine("  M_予算")
                        SisoToriSql.AppendLine("WHERE (")

                        SisoToriNoTargetSql = New System.Text.StringBuilder()
                        SisoToriNoTargetSql.AppendLine("  )")
                        SisoToriNoTargetSql.AppendLine("  AND (M_予算.予算内部取引_99差額 <> 0)")
                        SisoToriNoTargetSql.AppendLine("GROUP BY")
                        SisoToriNoTargetSql.AppendLine("  M_予算.固定コード,")
                        SisoToriNoTargetSql.AppendLine("  M_予算.施設Code")

                        SisetuInfoNext = New SISETU_KEIRI_CODE(256) {}

                        getSisetuInformation(GetAllGroupData(BaseInfo.repGroupNO), SisetuInfoNext, True)

                        Public_GetSisetuRecord(SisetuInfoNext, SisoToriTrs, SisoToriSql.ToString, SisoToriNoTargetSql.ToString, SisoToriSt, SisoToriEd)

                    ' Print types 12, 20, 23 and 24 both sum and filter on 執行予算額 itself.
                    Case 12, 20, 23, 24

                        SisoToriSql = New System.Text.StringBuilder()
                        SisoToriSql.AppendLine("SELECT")
                        SisoToriSql.AppendLine("  M_予算.固定コード,")
                        SisoToriSql.AppendLine("  SUM(IIf(IsNull(M_予算.執行予算額),0,M_予算.執行予算額)) AS 合計予算")
                        SisoToriSql.AppendLine("FROM")
                        SisoToriSql.AppendLine("  M_予算")
                        SisoToriSql.AppendLine("WHERE (")

                        SisoToriNoTargetSql = New System.Text.StringBuilder()
                        SisoToriNoTargetSql.AppendLine("  )")
                        SisoToriNoTargetSql.AppendLine("  AND (M_予算.執行予算額 <> 0)")
                        SisoToriNoTargetSql.AppendLine("GROUP BY")
                        SisoToriNoTargetSql.AppendLine("  M_予算.固定コード,")
                        SisoToriNoTargetSql.AppendLine("  M_予算.施設Code")

                        SisetuInfoNext = New SISETU_KEIRI_CODE(256) {}

                        getSisetuInformation(GetAllGroupData(BaseInfo.repGroupNO), SisetuInfoNext, True)

                        Public_GetSisetuRecord(SisetuInfoNext, SisoToriTrs, SisoToriSql.ToString, SisoToriNoTargetSql.ToString, SisoToriSt, SisoToriEd)

                    ' Print types -5, 7, 8, 50 and 51 sum the plain 残高 for the report month. They
                    ' always take facilities from BaseInfo.repGroupNO.
                    Case -5, 7, 8, 50, 51

                        SisoToriSql = New System.Text.StringBuilder()
                        SisoToriSql.AppendLine("SELECT")
                        SisoToriSql.AppendLine("  M_残高.固定コード,")
                        SisoToriSql.AppendLine("  SUM(IIf(IsNull(M_残高.残高),0,M_残高.残高)) AS 合計残高")
                        SisoToriSql.AppendLine("FROM")
                        SisoToriSql.AppendLine("  M_残高")
                        SisoToriSql.AppendLine("WHERE (")

                        SisoToriNoTargetSql = New System.Text.StringBuilder()
                        SisoToriNoTargetSql.AppendLine("  )")
                        ' These print types keep an account when its plain balance or any of the
                        ' three internal transaction columns is nonzero.
                        SisoToriNoTargetSql.AppendLine("  AND (M_残高.残高 <> 0")
                        SisoToriNoTargetSql.AppendLine("    OR M_残高.内部取引_99 <> 0")
                        SisoToriNoTargetSql.AppendLine("    OR M_残高.内部取引_98 <> 0")
                        SisoToriNoTargetSql.AppendLine("    OR M_残高.内部取引_97 <> 0")
                        SisoToriNoTargetSql.AppendLine("  )")
                        ' BaseInfo.repDate.Year and .Month give the same numbers as the Year() and
                        ' Month() calls used in the other cases.
                        SisoToriNoTargetSql.AppendLine("  AND M_残高.Year = " & BaseInfo.repDate.Year)
                        SisoToriNoTargetSql.AppendLine("  AND M_残高.Month = " & BaseInfo.repDate.Month)
                        SisoToriNoTargetSql.AppendLine("GROUP BY")
                        SisoToriNoTargetSql.AppendLine("  M_残高.固定コード,")
                        SisoToriNoTargetSql.AppendLine("  M_残高.施設Code")

                        SisetuInfoNext = New SISETU_KEIRI_CODE(256) {}

                        getSisetuInformation(GetAllGroupData(BaseInfo.repGroupNO), SisetuInfoNext, True)

                        Public_GetSisetuRecord(SisetuInfoNext, SisoToriTrs, SisoToriSql.ToString, SisoToriNoTargetSql.ToString, SisoToriSt, SisoToriEd)

                    ' Print types 40 and 41 sum 執行予算額 with no Year or Month condition.
                    Case 40, 41 '基金別資金収支計算書

                        SisoToriSql = New System.Text.StringBuilder()
                        SisoToriSql.AppendLine("SELECT")
                        SisoToriSql.AppendLine("  M_予算.固定コード,")
                        SisoToriSql.AppendLine("  SUM(IIf(IsNull(M_予算.執行予算額),0,M_予算.執行予算額)) AS 合計予算")
                        SisoToriSql.AppendLine("FROM")
                        SisoToriSql.AppendLine("  M_予算")
                        SisoToriSql.AppendLine("WHERE (")

                        SisoToriNoTargetSql = New System.Text.StringBuilder()
                        SisoToriNoTargetSql.AppendLine("  )")
                        ' Same rule as above, using the budget and the three internal transaction
                        ' totals.
                        SisoToriNoTargetSql.AppendLine("  AND (M_予算.執行予算額 <> 0")
                        SisoToriNoTargetSql.AppendLine("    OR M_予算.予算内部取引_99集計 <> 0")
                        SisoToriNoTargetSql.AppendLine("    OR M_予算.予算内部取引_98集計 <> 0")
                        SisoToriNoTargetSql.AppendLine("    OR M_予算.予算内部取引_97集計 <> 0")
                        SisoToriNoTargetSql.AppendLine("  )")
                        SisoToriNoTargetSql.AppendLine("GROUP BY")
                        SisoToriNoTargetSql.AppendLine("  M_予算.固定コード,")
                        SisoToriNoTargetSql.AppendLine("  M_予算.施設Code")

                        SisetuInfoNext = New SISETU_KEIRI_CODE(256) {}

                        getSisetuInformation(GetAllGroupData(BaseInfo.repGroupNO), SisetuInfoNext, True)

                        Public_GetSisetuRecord(SisetuInfoNext, SisoToriTrs, SisoToriSql.ToString, SisoToriNoTargetSql.ToString, SisoToriSt, SisoToriEd)
                End Select

            End If


            ' 05.08.19
            ' sourceに合わせて変更(最大科目構成数　１から７へ)
            ' 配列の添字を科目レベル単位から科目構成列単位へ
            '
            '第１〜第７科目集計コード（初期化）
            ReDim TmpKoteiArry(7, KmkSS.RecordCount)

            '科目情報配列のクリア
            KamokuJouhouArray = New ArrayList

            '分類コード
            CurrentBunruiCode = 0

            '科目住所カウンター
            KamokuArrayCount = 1

            '科目構成数配列設定
            Index(0) = 1
            Index(1) = 1
            Index(2) = 1
            Index(3) = 1
            Index(4) = 1
            Index(5) = 1
            Index(6) = 1
            Index(7) = 1

            ' EndIndex and HeadKoteiCode start at 0 on every call, before any row is read.
            EndIndex = 0
            HeadKoteiCode = 0

            ' GenkaList_Total1 and GenkaList_Total2 are module-level values cleared at the start
            ' of each call. GenkaList_Total1 is cleared once more just before the loop.
            GenkaList_Total1 = 0
            GenkaList_Total2 = 0

            TmpKamokuKind = 0

            ' In this method TotalPrintFlag is only ever set to False. The PrintType 13 合計 row
            ' depends on it still being False.
            TotalPrintFlag = False

            ' With no rows, no items are added, but the closing Select below still adds its rows.
            If KmkSS.EOF = False Then

                ' MoveLast makes RecordCount cover every row before the array is sized.
                KmkSS.MoveLast()
                ' MoveFirst puts the cursor back on the first row before the walk starts.
                KmkSS.MoveFirst()

                ' This sizes the array again after MoveLast, so RecordCount covers every row.
                ' Index(L2) grows by at most one per row, and it starts at 1. With 40 rows the
                ' highest slot written is 40, which fits the bound. Slot 0 stays 0 and acts as "no
                ' previous code" for the first row.
                ReDim TmpKoteiArry(7, KmkSS.RecordCount)

                KamokuJouhouArray = New ArrayList

                CurrentBunruiCode = 0

                '科目住所カウンター
                KamokuArrayCount = 1

                '科目構成数配列設定
                Index(0) = 1
                ' Index(L2) - 1 is the slot of the last code stored for level L2. Starting at 1
                ' makes the first row compare against the 0 in slot 0.
                Index(1) = 1
                Index(2) = 1
                Index(3) = 1
                Index(4) = 1
                Index(5) = 1
                Index(6) = 1
                Index(7) = 1

                ' EndIndex is chosen again on every row of the walk. This reset only matters for
                ' BaseInfo.repKamoku 1, which never sets it.
                EndIndex = 0
                GenkaList_Total1 = 0
                ' Each pass handles one row in four steps. It finds which levels are new, adds any
                ' heading that is due, adds the new accounts from HeadIndex down to NoChangeMax,
                ' and then advances.
                While KmkSS.EOF = False

                    ' BaseInfo.repKamoku 1 has no hierarchy to compare, so each of its rows goes
                    ' straight to level 0.
                    If BaseInfo.repKamoku <> 1 Then

                        ' -1 marks that no level of this row has changed yet.
                        HeadIndex = -1

                        ' The queries for BaseInfo.repKamoku 5 to 7 return only the M_科目 and M_科目_1
                        ' columns. A deeper level's field name is read only while the level above
                        ' is numeric. So walking them needs EndIndex 1, or a Null at level 1, to
                        ' stay inside the returned fields.
                        If PrintType = 13 OrElse PrintType = 14 OrElse PrintType = rsA3Hori Then
                            EndIndex = 1
                        Else
                            ' Other print types read all eight levels. Branches that end early
                            ' stop at their first Null code.
                            EndIndex = 7
                        End If

                        ' TmpKoteiCode stays 0 if no level of the row is new.
                        TmpKoteiCode = 0

                        ' Walks the levels of one row from the top down. A level counts as changed
                        ' when its 固定コード differs from the last code stored for that level. The
                        ' first changed level becomes HeadIndex. A Null code, from a LEFT JOIN
                        ' with no child, ends the branch, and NoChangeMax becomes the deepest
                        ' filled level. Example with rows (A,B1,C1), (A,B1,C2), (A,B2,Null): row 1
                        ' gives HeadIndex 0 and NoChangeMax 2, row 2 gives HeadIndex 2 and
                        ' NoChangeMax 2, and row 3 gives HeadIndex 1 and NoChangeMax 1. So each
                        ' account is emitted once, at the row where it first appears.
                        For L2 = 0 To EndIndex

                            ' IsNumeric is False for a Null field, and that is how the end of a
                            ' LEFT JOIN branch is detected.
                            If IsNumeric(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) Then

                                ' Slot Index(L2) - 1 holds the last code stored for this level. An
                                ' equal code means this row continues the same branch at this
                                ' level. Example: level-1 codes B1, B1, B2, B1 over four rows
                                ' store B1, B2 and B1 in slots 1 to 3, because each code is
                                ' compared only with the one stored just before it.
                                If CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) <> TmpKoteiArry(L2, Index(L2) - 1) Then

                                    ' The new code is stored and Index(L2) moves on, so the next
                                    ' row compares against this code.
                                    TmpKoteiArry(L2, Index(L2)) = KmkSS.Fields(TmpraryField(L2) & "固定コード").Value
                                    Index(L2) = Index(L2) + 1
                                    NoChangeSUM = False

                                    'changeした第１科目コードの取得　（ある科目コードから次の科目コードまで）
                                    If HeadIndex = -1 Then
                                        ' Only the first changed level is recorded. Deeper changes
                                        ' still update TmpKoteiArry but leave HeadIndex alone.
                                        HeadIndex = L2
                                        TmpKoteiCode = KmkSS.Fields(TmpraryField(L2) & "固定コード").Value
                                    End If
                                Else
                                    ' A repeated level does not end the loop, because a deeper
                                    ' level of the same row can still be new.
                                    NoChangeSUM = True
                                End If
                            Else
                                ' A Null at L2 means the branch ends at L2 - 1, which becomes the
                                ' deepest level to emit.
                                NoChangeMax = L2 - 1
                                Exit For
                            End If
                        Next

                        ' NoChangeSUM only reflects the last level that was compared. If that
                        ' level changed, or the loop ran out, the walk emits down to L2 - 1, which
                        ' is EndIndex after a full loop. If the last compared level repeated the
                        ' previous row, only HeadIndex itself is emitted.
                        If NoChangeSUM = False Then
                            ' After Exit For, NoChangeMax already equals L2 - 1. After a full loop
                            ' L2 is EndIndex + 1. So with EndIndex 7 NoChangeMax becomes 7, and
                            ' with EndIndex 1 it becomes 1.
                            If NoChangeMax = L2 - 1 Then
                                'Nop
                            Else
                                NoChangeMax = L2 - 1
                            End If
                        Else
                            ' HeadIndex - 0 equals HeadIndex, so at most one level is emitted.
                            ' When HeadIndex is -1 the emit loop below is skipped.
                            NoChangeMax = HeadIndex - 0
                        End If

                    Else

                        ' BaseInfo.repKamoku 1 emits level 0 of every row and nothing deeper.
                        HeadIndex = 0
                        NoChangeMax = 0

                    End If

                    ' HeadIndex 0 means the top-level code changed, or BaseInfo.repKamoku is 1. The section
                    ' heading or subtotal rows are added at that point, before any item of the new
                    ' group. Setting HeadIndex to 1 keeps the grouping row itself out of the item
                    ' list for 2, 3, 4 and 6.
                    If HeadIndex = 0 Then

                        ' With HeadIndex 1 the emit loop starts one level below the root.
                        HeadIndex = 1

                        Select Case BaseInfo.repKamoku

                            Case 2, 3
                                ' BaseInfo.repKamoku 2 and 3 share one helper. It gets 0 as its
                                ' third argument, both here and in the closing call.
                                Public_GetSyuusiKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode, 0)

                            Case 4
                                ' The helper for 4 receives the facility recordsets and Kaiji.
                                ' They are built before the walk, so they exist when this runs.
                                Public_GetJigyouKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode, SisoToriTrs, Kaiji)

                            Case 1
                                ' In BaseInfo.repKamoku 1 every row is flat and is handled at level 0, so
                                ' HeadIndex goes back to 0. Here the helper is called only while
                                ' CurrentBunruiCode is 0. Later category changes are handled by
                                ' the band tests below.
                                HeadIndex = 0
                                If CurrentBunruiCode = 0 Then
                                    Public_GetTaisyakuKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode)
                                End If

                            Case 5

                                ' For 5 the level-0 row is emitted as an item as well.
                                HeadIndex = 0

                                ' No heading call is made when the top code is KOTEI_600040. Its
                                ' rows are still emitted.
                                If TmpKoteiCode = KAMOKU_KOTEI.KOTEI_600040 Then
                                    'Nop.
                                Else
                                    ' Here TmpKoteiCode is the new level-0 code, because HeadIndex
                                    ' was 0 when it was taken.
                                    Public_GetSyuurouJigyouKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode, TmpKoteiCode)
                                End If

                            Case 6
                                ' The helper for 6 gets the new level-0 code in the same way.
                                Public_GetGenkaKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode, TmpKoteiCode)
                        End Select
                    End If

                    ' HeadIndex stays -1 when no level changed, so a row that repeats the previous
                    ' one adds nothing. The loop runs from the first changed level to the deepest
                    ' filled one, so a parent always comes before its children.
                    If HeadIndex > -1 Then
                        ' Example: a row with HeadIndex 2 and NoChangeMax 4 adds levels 2, 3 and 4
                        ' in that order. When HeadIndex is greater than NoChangeMax the loop does
                        ' not run.
                        For L2 = HeadIndex To NoChangeMax

                            ' The flag is reset for each level, so a hidden account does not hide
                            ' its children.
                            SisoToriPrintFlag = False

                            ' When BaseInfo.repUsed is False, an account starts out hidden (flag True) and
                            ' is shown once any source reports an amount for it. When BaseInfo.repUsed is
                            ' True, the flag stays False and every reached account is added.
                            If BaseInfo.repUsed = False Then

                                SisoToriPrintFlag = True

                                ' Print types -1, -4 and -5 also show an account with a nonzero
                                ' prior-year balance in TRS(4). For BaseInfo.repKamoku 2 they use the
                                ' execution budget instead. TRS(4) must be open with the fields
                                ' 執行予算額の合計 and 前年度残高の合計.
                                If PrintType = -1 OrElse PrintType = -4 OrElse PrintType = -5 Then

                                    ' The filter text is built from the field value, so code 1200
                                    ' gives "固定コード = 1200".
                                    TRS(4).Filter = "固定コード = " & KmkSS.Fields(TmpraryField(L2) & "固定コード").Value

                                    ' EOF False after the filter means TRS(4) has a row for this
                                    ' code.
                                    If TRS(4).EOF = False Then
                                        If BaseInfo.repKamoku = 2 Then
                                            If CLng(TRS(4).Fields("執行予算額の合計").Value) <> 0 Then
                                                SisoToriPrintFlag = False
                                            End If
                                        Else
                                            If CLng(TRS(4).Fields("前年度残高の合計").Value) <> 0 Then
                                                SisoToriPrintFlag = False
                                            End If
                                        End If
                                    ElseIf Kaiji Then
                                        SisoToriPrintFlag = False
                                    End If
                                End If

                                ' The facility search runs only while the account is still hidden.
                                If SisoToriPrintFlag Then

                                    ' The facility queries keep only nonzero amounts, grouped by
                                    ' account and facility. So a recordset that is not at EOF
                                    ' after the filter means some facility has an amount, and the
                                    ' account is shown. The first hit ends both loops.
                                    For SisoToriY = 0 To UBound(SisoToriTrs, 1)

                                        ' The bounds are whatever Public_GetSisetuRecord left in
                                        ' SisoToriTrs.
                                        For SisoToriZ = 0 To UBound(SisoToriTrs, 2)

                                            ' ToString turns the code into text for the filter
                                            ' expression.
                                            SisoToriTrs(SisoToriY, SisoToriZ).Filter = "固定コード = " & KmkSS.Fields(TmpraryField(L2) & "固定コード").Value.ToString
                                            If SisoToriTrs(SisoToriY, SisoToriZ).EOF = False Then
                                                SisoToriAb = 0
                                                ' CheckYosanPrintType() must agree with the query
                                                ' built above. 合計予算 exists only in the M_予算 queries,
                                                ' and 合計残高 only in the M_残高 ones.
                                                If CheckYosanPrintType() Then
                                                    SisoToriAb = CLng(SisoToriTrs(SisoToriY, SisoToriZ).Fields("合計予算").Value)
                                                Else
                                                    SisoToriAb = CLng(SisoToriTrs(SisoToriY, SisoToriZ).Fields("合計残高").Value)
                                                End If
                                                SisoToriPrintFlag = False
                                                ' Exit For leaves the facility loop. The test after
                                                ' it then leaves the outer loop as well.
                                                Exit For
                                            End If

                                            ' The top category codes are always shown, whatever
                                            ' their amounts. The check sits inside the facility
                                            ' loop, so it takes effect at the first facility that
                                            ' had no row.
                                            SisoToriTargetFlag = False
                                            Select Case CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value)
                                                Case KAMOKU_KOTEI.KOTEI_10000, _
                                                      KAMOKU_KOTEI.KOTEI_50000, _
                                                      KAMOKU_KOTEI.KOTEI_80000, _
                                                      KAMOKU_KOTEI.KOTEI_90000, _
                                                      KAMOKU_KOTEI.KOTEI_100000, _
                                                      KAMOKU_KOTEI.KOTEI_110000

                                                    ' These six codes are shown even when no facility
                                                    ' holds an amount for them.
                                                    SisoToriAb = 0
                                                    SisoToriPrintFlag = False
                                                    Exit For
                                            End Select
                                        Next

                                        ' This ends the search over the first dimension once the
                                        ' account is to be shown.
                                        If SisoToriPrintFlag = False Then
                                            Exit For
                                        End If
                                    Next

                                End If

                            End If

                            '科目　タイトル
                            '05.11.08
                            '大分類コードが変わった場合、必ず大分類名を印字する
                            If SisoToriPrintFlag = False Then
                                If L2 > -1 Then

                                    ' BaseInfo.repKamoku 1 adds headings by code band. The other
                                    ' modes add the account directly, with optional extra rows.
                                    If BaseInfo.repKamoku = 1 Then

                                        ' Each band pairs a range of 固定コード with the value
                                        ' CurrentBunruiCode must hold. A heading is added only
                                        ' when both match. Leaving the For on the band's own top
                                        ' code keeps that code out of the item list.
                                        If (CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) >= KAMOKU_KOTEI.KOTEI_10000) AndAlso _
                                                (CurrentBunruiCode = 1) AndAlso _
                                                (CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) < KAMOKU_KOTEI.KOTEI_50000 And _
                                                CurrentBunruiCode = 1) Then

                                            ' A code that falls in a band while CurrentBunruiCode
                                            ' does not match that band gets no heading. It goes on
                                            ' to the item check below.
                                            Public_GetTaisyakuKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode)

                                            If CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) = KAMOKU_KOTEI.KOTEI_10000 Then
                                                ' In this mode the For over L2 runs only for level
                                                ' 0, so Exit For ends all work for this row.
                                                Exit For
                                            End If

                                        ElseIf (CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) >= KAMOKU_KOTEI.KOTEI_50000) AndAlso _
                                                (CurrentBunruiCode = 2) AndAlso _
                                                (CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) < KAMOKU_KOTEI.KOTEI_80000) AndAlso _
                                                (CurrentBunruiCode = 2) Then

                                            ' Example: with CurrentBunruiCode 2 and a code from
                                            ' KOTEI_50000 up to just below KOTEI_80000, only this
                                            ' band matches, and one heading call is made for the
                                            ' row.
                                            Public_GetTaisyakuKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode)

                                            If CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) = KAMOKU_KOTEI.KOTEI_50000 Then
                                                Exit For
                                            End If

                                        ElseIf (CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) >= KAMOKU_KOTEI.KOTEI_80000) AndAlso _
                                                (CurrentBunruiCode = 3) AndAlso _
                                                (CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) < KAMOKU_KOTEI.KOTEI_90000) AndAlso _
                                                (CurrentBunruiCode = 3) Then

                                            Public_GetTaisyakuKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode)

                                            ' Band 3 exits on
                                            ' ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_GOUKEI
                                            ' rather than KOTEI_80000. A KOTEI_80000 row is still
                                            ' kept out by the check below.
                                            If KmkSS.Fields(TmpraryField(L2) & "固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_GOUKEI Then
                                                Exit For
                                            End If

                                        ElseIf (CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) >= KAMOKU_KOTEI.KOTEI_90000) AndAlso _
                                                (CurrentBunruiCode = 4) AndAlso _
                                                (CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) < KAMOKU_KOTEI.KOTEI_100000) AndAlso _
                                                (CurrentBunruiCode = 4) Then

                                            ' Bands 4 to 6 follow the same pattern, each with its
                                            ' own code range and required CurrentBunruiCode.
                                            Public_GetTaisyakuKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode)

                                            If CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) = KAMOKU_KOTEI.KOTEI_90000 Then
                                                Exit For
                                            End If

                                        ElseIf (CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) >= KAMOKU_KOTEI.KOTEI_100000) AndAlso _
                                                (CurrentBunruiCode = 5) AndAlso _
                                                (CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) < KAMOKU_KOTEI.KOTEI_110000) AndAlso _
                                                (CurrentBunruiCode = 5) Then

                                            Public_GetTaisyakuKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode)

                                            If CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) = KAMOKU_KOTEI.KOTEI_100000 Then
                                                Exit For
                                            End If

                                        ElseIf (CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) >= KAMOKU_KOTEI.KOTEI_110000) AndAlso _
                                                (CurrentBunruiCode = 6) AndAlso _
                                                (CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) < KAMOKU_KOTEI.KOTEI_120000) AndAlso _
                                                (CurrentBunruiCode = 6) Then

                                            Public_GetTaisyakuKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode)

                                            If CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) = KAMOKU_KOTEI.KOTEI_110000 Then
                                                Exit For
                                            End If
                                        End If

                                        ' The six category codes are never added as items in
                                        ' BaseInfo.repKamoku 1. Only their headings come from the helper.
                                        If CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) <> KAMOKU_KOTEI.KOTEI_10000 AndAlso _
                                                CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) <> KAMOKU_KOTEI.KOTEI_50000 AndAlso _
                                                CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) <> KAMOKU_KOTEI.KOTEI_80000 AndAlso _
                                                CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) <> KAMOKU_KOTEI.KOTEI_90000 AndAlso _
                                                CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) <> KAMOKU_KOTEI.KOTEI_100000 AndAlso _
                                                CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) <> KAMOKU_KOTEI.KOTEI_110000 Then

                                            '印刷科目名
                                            TmpKamokuSt = KmkSS.Fields(TmpraryField(L2) & "印刷科目名").Value.ToString

                                            'タイトル印刷フラグ
                                            If PrintType = 7 OrElse PrintType = 8 Then
                                                ' PrintType 7 and 8 force the flag to 1. Every other
                                                ' print type takes 基準科目.
                                                NorsLB = 1
                                            ElseIf PrintType = 50 Then
                                                NorsLB = CInt(KmkSS.Fields(TmpraryField(L2) & "基準科目").Value)
                                            ElseIf PrintType = 51 Then
                                                NorsLB = CInt(KmkSS.Fields(TmpraryField(L2) & "基準科目").Value)
                                            Else
                                                NorsLB = CInt(KmkSS.Fields(TmpraryField(L2) & "基準科目").Value)
                                            End If

                                            ' In BaseInfo.repKamoku 1 the kind is the row's 種別,
                                            ' unchanged. The sixth argument is False in every
                                            ' InsertKamokuInfo call in this method.
                                            InsertKamokuInfo(KamokuArrayCount, _
                                                              CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value), _
                                                              TmpKamokuSt, _
                                                              CInt(KmkSS.Fields(TmpraryField(L2) & "種別").Value), _
                                                              CurrentBunruiCode, _
                                                              False, _
                                                              NorsLB)

                                        End If

                                    Else

                                        '印刷科目名
                                        TmpKamokuSt = KmkSS.Fields(TmpraryField(L2) & "印刷科目名").Value.ToString

                                        ' CInt fails on Null, so 種別 and the flag fields read below
                                        ' must be filled on every row that reaches an item.
                                        TmpKamokuKind = CInt(KmkSS.Fields(TmpraryField(L2) & "種別").Value)
                                        ' PrintType 14 stores the depth L2 as the kind, so a
                                        ' level-2 account gets kind 2. rsA3Hori stores 0.
                                        If PrintType = 14 Then
                                            TmpKamokuKind = L2
                                        End If
                                        If PrintType = rsA3Hori Then
                                            TmpKamokuKind = 0
                                        End If

                                        'タイトル印刷フラグ
                                        If PrintType = 7 OrElse PrintType = 8 Then
                                            ' NorsLB rules: PrintType 7 and 8 always use 1. For 12
                                            ' and 41 the value is 1 when 基準科目 or either 就労フラグ is
                                            ' 1. 13 uses 就労フラグ1, and 14 and rsA3Hori use 就労フラグ2.
                                            ' Everything else uses 基準科目. The query for BaseInfo.repKamoku 5
                                            ' has no 就労フラグ2, and those for 6 and 7 have no 就労フラグ1.
                                            NorsLB = 1
                                        ElseIf PrintType = 12 OrElse PrintType = 41 Then
                                            ' Example for 12 and 41: 基準科目 0, 就労フラグ1 0 and 就労フラグ2 1
                                            ' give NorsLB 1, and all three at 0 give 0. Both flag
                                            ' fields must exist, which holds only for the queries
                                            ' of 2, 3 and 4.
                                            NorsLB = 0
                                            If CInt(KmkSS.Fields(TmpraryField(L2) & "基準科目").Value) = 1 Then
                                                NorsLB = 1
                                            ElseIf CInt(KmkSS.Fields(TmpraryField(L2) & "就労フラグ1").Value) = 1 OrElse CInt(KmkSS.Fields(TmpraryField(L2) & "就労フラグ2").Value) = 1 Then
                                                NorsLB = 1
                                            End If
                                        ElseIf PrintType = 13 Then
                                            '就労フラグ1　印字条件
                                            NorsLB = CInt(KmkSS.Fields(TmpraryField(L2) & "就労フラグ1").Value)
                                        ElseIf PrintType = 14 OrElse PrintType = rsA3Hori Then
                                            ' For 14 and rsA3Hori the flag comes from 就労フラグ2. That
                                            ' field is present in the queries for 2, 3, 4, 6 and
                                            ' 7.
                                            NorsLB = CInt(KmkSS.Fields(TmpraryField(L2) & "就労フラグ2").Value)
                                        Else
                                            NorsLB = CInt(KmkSS.Fields(TmpraryField(L2) & "基準科目").Value)
                                        End If

                                        ' Items are added in walk order. So a parent always comes
                                        ' before its children, and the list follows the query's
                                        ' ORDER BY.
                                        InsertKamokuInfo(KamokuArrayCount, _
                                                          CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value), _
                                                          TmpKamokuSt, _
                                                          TmpKamokuKind, _
                                                          CurrentBunruiCode, _
                                                          False, _
                                                          NorsLB)

                                        ' TmpKoteiCode holds the last added code, and it is what
                                        ' the closing call for 6 receives.
                                        TmpKoteiCode = CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value)

                                        '構成の中のLeftJoinデータ対応
                                        If PrintType = 14 Then
                                            ' PrintType 14 adds a 計 row with code 1 right after
                                            ' KOTEI_660110.
                                            If CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) = KAMOKU_KOTEI.KOTEI_660110 Then

                                                '並んでいるタテ科目の計を作成する
                                                InsertKamokuInfo(KamokuArrayCount, _
                                                              1, _
                                                              "　　　　　　　　　計", _
                                                              0, _
                                                              CurrentBunruiCode, _
                                                              False, _
                                                              NorsLB)

                                            End If
                                        End If

                                        If PrintType = 13 Then
                                            ' The 合計 row with code 3 is added only while
                                            ' TotalPrintFlag is still False.
                                            If TotalPrintFlag = False AndAlso CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) = KAMOKU_KOTEI.KOTEI_600033 Then
                                                ' 科目コードは600033「必要経費小計」の時に600032「必要経費計」作成
                                                InsertKamokuInfo(KamokuArrayCount, _
                                                              3, _
                                                              "　　　　　　　　　合計", _
                                                              0, _
                                                              CurrentBunruiCode, _
                                                              False, _
                                                              NorsLB)
                                            End If

                                            ' PrintType 13 adds a 差引 row right after KOTEI_600034.
                                            If CInt(KmkSS.Fields(TmpraryField(L2) & "固定コード").Value) = KAMOKU_KOTEI.KOTEI_600034 Then
                                                '「生活保護費控除後実施事業の事業活動増減額」 と 「サービスの質の向上のための取組にかかる研修等支出額」 　の差額を表示
                                                InsertKamokuInfo(KamokuArrayCount, _
                                                              600030, _
                                                              "　　　　　　　　　差引", _
                                                              0, _
                                                              CurrentBunruiCode, _
                                                              False, _
                                                              NorsLB)
                                            End If
                                        End If

                                    End If

                                End If
                            End If
                        Next
                    End If

                    ' Every row advances the cursor, including rows that added nothing.
                    KmkSS.MoveNext()

                End While
            End If

            ' After the walk, one closing call per mode adds what is still due after the last row.
            ' It runs even when KmkSS returned no rows.
            Select Case BaseInfo.repKamoku
                Case 1

                    ' The closing call adds the headings and subtotals still due after the last
                    ' row. It also runs when KmkSS was empty.
                    If CurrentBunruiCode = 7 Then

                        ' When CurrentBunruiCode is already 7, the helper is called once.
                        Public_GetTaisyakuKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode)

                    Else

                        ' The For bounds are evaluated once. With CurrentBunruiCode 5 the helper
                        ' is called three times, for 5, 6 and 7.
                        For L2 = CurrentBunruiCode To 7

                            Public_GetTaisyakuKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode)

                        Next

                    End If

                Case 2, 3

                    ' The closing call for 2 and 3 is the same call that is made at each new root.
                    Public_GetSyuusiKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode, 0)

                Case 4

                    ' The closing call for 4 again receives the facility recordsets, which are
                    ' still open at this point.
                    Public_GetJigyouKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode, SisoToriTrs, Kaiji)

                Case 5

                    ' The closing call for 5 gets a fixed 999999 rather than the last top-level
                    ' code.
                    TmpKoteiCode = 999999
                    Public_GetSyuurouJigyouKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode, TmpKoteiCode)

                Case 6

                    ' The closing call for 6 passes the last code that was added.
                    Public_GetGenkaKoteiCodeArry(KamokuArrayCount, CurrentBunruiCode, TmpKoteiCode)

                Case 7

                    ' The walk makes no heading call for 7, so this is its only helper call.
                    Public_GetSyuurouHanbaiCodeArry(KamokuArrayCount, CurrentBunruiCode)
            End Select

        Finally
            ' Both master recordsets are closed even when the walk throws.
            KmkRS.Close()
            ' Both references are cleared after the recordsets are closed.
            KmkRS = Nothing
            KmkSS.Close()
            KmkSS = Nothing
        End Try

        '施設残高をClose
        If BaseInfo.repUsed = False Then
            ' Facility recordsets exist only when BaseInfo.repUsed is False.
            For SisoToriY = 0 To UBound(SisoToriTrs, 1)
                ' Every element within the bounds Public_GetSisetuRecord left is closed and
                ' released.
                For SisoToriZ = 0 To UBound(SisoToriTrs, 2)
                    SisoToriTrs(SisoToriY, SisoToriZ).Close()
                    SisoToriTrs(SisoToriY, SisoToriZ) = Nothing
                Next
            Next
        End If

        ' DataDetailCount is a module-level counter, set to 1 once the item list has been rebuilt.
        DataDetailCount = 1

    End Sub

End Module
