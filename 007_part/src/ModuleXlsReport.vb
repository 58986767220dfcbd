' Builds the daily-summary (日計表) report table and fills or clears the approval block of XlsReport
' sheets. RptListCreate runs in a fixed order: it empties this business type's TEMP_日計表 rows and
' splits each approved slip with 本登録 False into a debit row and a credit row. It then empties
' RPT_日計表伝票 and writes one row per account with opening, movement and closing balances, running
' totals and a page number. PrintKessaiMark writes approval headings read from the INI file, and
' PrintKessaiDelete removes that block. Every query uses the connection DB and filters on
' BusinessType.
Imports System.Text
Imports ADODB
Imports AdvanceSoftware.VBReport7
Imports AdvanceSoftware.VBReport7.Xls
Imports Microsoft.VisualBasic.Compatibility
Imports PPLib

Module ModuleXlsReport
    ''' <summary>
    ''' Folder segment with a backslash on both sides, so it joins a base path and a file name
    ''' without extra separators.
    ''' </summary>
    Public Const XLT_Dir = "\P_XLT\"

    '###066A
#Region "キュムレイティブレポートで使用する構造体"
    ''' <summary>
    ''' Shared XlsReport reachable from any module; the routines below take their report as a
    ''' parameter instead.
    ''' </summary>
    Public XlsReport As XlsReport
#End Region
    '###066A　ここまで


    '----ビュワー用変数-----------------------------------------------------------------------------------------------------
    '###048A
    '-----------------------------------------------------------------------------
    'クラス内定数宣言
    '-----------------------------------------------------------------------------
    Public _viewerControl As PPLib.frmPreview       'レポートビュワーコントロール
    '###048A　ここまで



#Region "決裁欄"
    '-----------------------------------------------------------------------------
    '機能：帳票の決裁欄に役職名を印刷
    '     役職名の設定は基本設定(INI ファイル)より取得
    '引数：(IO)  _xlsReport:エクセルレポート
    '戻値：なし
    '-----------------------------------------------------------------------------
    Public Sub PrintKessaiMark(ByRef _xlsReport As XlsReport)
        '-------------------------------------------------------------------------------
        ' 定数設定
        '-------------------------------------------------------------------------------
        Dim IniFile As String = ModuleZaimu.Data_Folder & "\Zaimu.INI"     'INI ファイル
        ' Keys Post1 to Post5 in this section supply the five approval headings.
        Const IniSection As String = "PostName"   '役職名取得データセクション
        Dim IniKey As String                    '役職名取得データキー
        Const RowNo As Integer = 1              '行番号(決裁欄の存在行番号)
        '-------------------------------------------------------------------------------
        ' 変数宣言
        '-------------------------------------------------------------------------------
        Dim rowNumber As Integer                '印刷対象行番号
        Dim colNumber As Integer                '印刷対象列番号
        Dim StrPost As String = ""              '役職名
        Dim GetLength As Integer                'データ取得時のデータ長さ
        Dim ReturnValue As Integer              '関数戻り値
        Dim jn As Integer                       '印字箇所のセル位置

        ' One pass per approval cell: key PostN is read from Zaimu.INI in the data folder, and its
        ' trimmed value goes to the named cell **決裁N, so the template must define cells **決裁1 to
        ' **決裁5. Example: on jn = 3 the key Post3 fills **決裁3.
        For jn = 1 To 5
            '--------------------------------------------------------------------------
            ' 該当する役職名取得
            '--------------------------------------------------------------------------
            IniKey = "Post" & CStr(jn)

            ' INI ファイルから該当する役職名を抽出する
            ReturnValue = GetiniFile(IniSection, IniKey, IniFile, StrPost)

            ' 決定者役職名の印刷
            _xlsReport.Cell("**決裁" & CStr(jn)).Value = StrPost.Trim

        Next jn
        Return
    End Sub
#End Region

#Region "決裁欄削除"
    '-----------------------------------------------------------------------------
    '機能：帳票の決裁欄を削除
    '引数：(IO)  _xlsReport:エクセルレポート
    'Ver.31.7 2015/7/10 Ver 31.7 税理士不要変更
    '戻値：なし
    '-----------------------------------------------------------------------------
    Public Sub PrintKessaiDelete(ByRef _xlsReport As XlsReport)
        '-------------------------------------------------------------------------------
        'Ver.31.7 2015/7/10 税理士不要変更
        _xlsReport.RowDelete(0, 4) 'Ver.31.7 2015/7/10 税理士不要変更
        ' Deleting the top four rows and inserting four in their place clears the approval block
        ' while the content below stays on its original rows.
        _xlsReport.RowInsert(0, 4) 'Ver.31.7 2015/7/10 税理士不要変更
        ' The four new rows get a fixed height of 15 and the ＭＳ ゴシック font, with B1 at 12 points
        ' and B2 to B4 at 9 points.
        _xlsReport.Cell("B1").RowHeight = 15 'Ver.31.7 2015/7/10 税理士不要変更
        _xlsReport.Cell("B2").RowHeight = 15 'Ver.31.7 2015/7/10 税理士不要変更
        _xlsReport.Cell("B3").RowHeight = 15 'Ver.31.7 2015/7/10 税理士不要変更
        _xlsReport.Cell("B4").RowHeight = 15 'Ver.31.7 2015/7/10 税理士不要変更
        _xlsReport.Cell("B1").Attr.FontName = "ＭＳ ゴシック" 'Ver.31.7 2015/7/10 税理士不要変更
        _xlsReport.Cell("B1").Attr.FontPoint = 12 'Ver.31.7 2015/7/10 税理士不要変更
        _xlsReport.Cell("B2").Attr.FontName = "ＭＳ ゴシック" 'Ver.31.7 2015/7/10 税理士不要変更
        _xlsReport.Cell("B2").Attr.FontPoint = 9 'Ver.31.7 2015/7/10 税理士不要変更
        _xlsReport.Cell("B3").Attr.FontName = "ＭＳ ゴシック" 'Ver.31.7 2015/7/10 税理士不要変更
        _xlsReport.Cell("B3").Attr.FontPoint = 9 'Ver.31.7 2015/7/10 税理士不要変更
        _xlsReport.Cell("B4").Attr.FontName = "ＭＳ ゴシック" 'Ver.31.7 2015/7/10 税理士不要変更
        _xlsReport.Cell("B4").Attr.FontPoint = 9 'Ver.31.7 2015/7/10 税理士不要変更

        Return
    End Sub


#End Region

    '------------------------------------------------------------------------------
    '各年月を集計し表示するためのテーブルを構築
    '------------------------------------------------------------------------------
    '###017A
#Region "各年月の集計リストを作成"
    '-----------------------------------------------------------------------------
    '機能：帳票印刷のための中間テーブル（一覧表）を作成する
    '引数：無し
    '戻値：無し
    '-----------------------------------------------------------------------------
    Public Sub RptListCreate(ByVal Check As Boolean) '###016
        ' Check = True takes slips from every month, while False keeps only slips whose 伝票日付 falls
        ' in OperateYear/OperateMonth.
        Dim cm As Command
        Dim MultipleKashikari As Integer    '貸借
        Dim jn As Short                     '行位置
        Dim r1Slip As Recordset
        Dim r2Slip As Recordset
        Dim r1 As Recordset
        Dim cD, cK As Decimal
        Dim sql As StringBuilder
        Dim cMe As Decimal       '当月残高
        Dim cN1, cN2 As Decimal
        Dim rR As Recordset
        'Ver.36.0()　電子レポート
        Dim sqlT As StringBuilder
        'Ver.29.5対応
        Dim MonthlyRecord As Recordset

        ' Old temporary rows for this business type are deleted first, so the recordset opened
        ' below starts empty and the IDs written into it restart at 1.
        Dim sqlCmd As New StringBuilder
        'temp_日計表(中間テーブル)をすべてクリア

        sqlCmd.AppendLine("DELETE")
        sqlCmd.AppendLine("FROM")
        sqlCmd.AppendLine("  TEMP_日計表")
        sqlCmd.AppendLine("WHERE")
        sqlCmd.AppendLine("  事業区分 = " & BusinessType.ToString)

        cm = New Command
        cm.ActiveConnection = DB
        cm.CommandText = sqlCmd.ToString
        cm.Execute()

        '中間テーブル（temp_日計表）にデータを挿入する
        sqlCmd = New StringBuilder
        sqlCmd.AppendLine("SELECT")
        sqlCmd.AppendLine("  *")
        sqlCmd.AppendLine("FROM")
        sqlCmd.AppendLine("  TEMP_日計表")
        sqlCmd.AppendLine("WHERE")
        sqlCmd.AppendLine("  事業区分 = " & BusinessType.ToString)

        r1Slip = New Recordset
        ' Keyset cursor with pessimistic locking, which allows AddNew and Update on the TEMP_日計表
        ' rows.
        r1Slip.Open(sqlCmd.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        '仕訳伝票データのデータセットを取得
        sql = New StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_仕訳伝票")
        '###049()
        sql.AppendLine("  INNER JOIN M_仕訳伝票Sub ON M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No")


        sql.AppendLine("WHERE")
        sql.AppendLine("  M_仕訳伝票.本登録=False")
        sql.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)
        sql.AppendLine("  AND M_仕訳伝票Sub.事業区分 = " & BusinessType.ToString)
        ' Slips must have an approval date and 本登録 False, and both the header and the joined
        ' detail rows must belong to this business type.
        sql.AppendLine("  AND Not IsNull(決裁日付)")

        If Not Check Then
            ' Format$ with 'yyyy/m' renders the month without a leading zero, so the text built
            ' from OperateYear and OperateMonth matches only in that unpadded form; month 4 must
            ' appear as 4, not 04.
            sql.AppendLine("  AND Format$([伝票日付],'yyyy/m')='" & OperateYear & "/" & OperateMonth & "'")

        End If

        '###049() 決裁日付順に並び替える
        sql.AppendLine("ORDER BY")
        ' Sorting by 決裁日付 fixes the order in which the temporary IDs are handed out.
        sql.AppendLine("  決裁日付")

        r2Slip = New Recordset
        r2Slip.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        '仕訳伝票データのデータが存在する間繰り返し
        Try
            If Not r2Slip.EOF Then
                jn = 1
                ' Each slip becomes two TEMP rows with consecutive IDs, first the debit code and
                ' amount, then the credit code and amount, and each row leaves the other amount
                ' column unset. Example: three slips produce IDs 1 to 6.
                Do Until r2Slip.EOF
                    '仮数をセットする
                    r1Slip.AddNew()
                    r1Slip.Fields("ID").Value = jn
                    r1Slip.Fields("事業区分").Value = BusinessType         'カレント科目事業区分
                    r1Slip.Fields("固定コード").Value = r2Slip.Fields("借方固定コード").Value                'm_仕訳伝票.借方固定コード
                    r1Slip.Fields("借方金額").Value = r2Slip.Fields("借方金額").Value
                    r1Slip.Update()
                    jn += 1

                    r1Slip.AddNew()
                    r1Slip.Fields("ID").Value = jn
                    r1Slip.Fields("事業区分").Value = BusinessType    'カレント科目事業区分
                    r1Slip.Fields("固定コード").Value = r2Slip.Fields("貸方固定コード").Value                'm_仕訳伝票.貸方固定コード
                    r1Slip.Fields("貸方金額").Value = r2Slip.Fields("貸方金額").Value
                    r1Slip.Update()
                    jn += 1

                    r2Slip.MoveNext()
                Loop
            End If

        Finally
            ' Both recordsets are closed even when an insert fails, and the error still
            ' propagates.
            r2Slip.Close()
            r1Slip.Close()
        End Try


        'RPT_日計表伝票をすべてクリア
        sql = New StringBuilder
        ' Report rows for this business type are removed before the new list is written, so reruns
        ' do not accumulate.
        sql.AppendLine("DELETE")
        sql.AppendLine("FROM")
        sql.AppendLine("  RPT_日計表伝票")
        sql.AppendLine("WHERE")
        sql.AppendLine("  事業区分 = " & BusinessType.ToString)

        cm = New Command
        cm.ActiveConnection = DB
        cm.CommandText = sql.ToString
        cm.Execute()

        '中間テーブル（RPT_日計表伝票）にデータを挿入する
        sql = New StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  RPT_日計表伝票")
        sql.AppendLine("WHERE")
        sql.AppendLine("  事業区分 = " & BusinessType.ToString)

        r1 = New Recordset
        r1.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)


        ' jn restarts here as the report row ID, and cD and cK accumulate across all accounts of
        ' the list.
        jn = 1              '各集計表の行企画
        cD = 0              '借方累計
        cK = 0              '貸方累計

        '各科目のリストが必要
        sql = New StringBuilder

        ' Yields one row per account present in TEMP_日計表, limited to used, non-parent accounts of
        ' this business type that also have an M_科目金額 row. Debit and credit amounts are summed per
        ' account, and 残高 is carried along as the base balance.
        sql.AppendLine("SELECT")
        sql.AppendLine("  TEMP_日計表.固定コード,")
        sql.AppendLine("  M_科目.科目コード,")
        sql.AppendLine("  M_科目.科目名,")
        sql.AppendLine("  IIf(IsNull([現在残高]),0,[現在残高]) AS 式現在残,")
        sql.AppendLine("  Sum(TEMP_日計表.借方金額) AS 借方金額の合計,")
        sql.AppendLine("  Sum(TEMP_日計表.貸方金額) AS 貸方金額の合計,")
        sql.AppendLine("  [式現在残]+([借方金額の合計]-[貸方金額の合計]) AS 式合計,")
        sql.AppendLine("  M_科目.事業区分,")
        sql.AppendLine("  M_科目.使用,")
        sql.AppendLine("  M_科目.処理区分,")
        sql.AppendLine("  M_科目金額.残高")

        sql.AppendLine("FROM")
        sql.AppendLine("  (TEMP_日計表")
        sql.AppendLine("  INNER JOIN M_科目 ON TEMP_日計表.固定コード = M_科目.固定コード)")
        'アプリケーション機能編17章2．6を参照
        sql.AppendLine("  INNER JOIN M_科目金額 ON (M_科目.事業区分 = M_科目金額.事業区分) AND (M_科目.固定コード = M_科目金額.固定コード)")

        sql.AppendLine("WHERE")
        sql.AppendLine("  M_科目.使用 = True")
        sql.AppendLine("  AND M_科目.事業区分 = " & BusinessType.ToString)
        sql.AppendLine("  AND M_科目.親レコード = False")
        sql.AppendLine("  AND TEMP_日計表.事業区分 = " & BusinessType.ToString)

        sql.AppendLine("GROUP BY")
        sql.AppendLine("  TEMP_日計表.固定コード,")
        sql.AppendLine("  M_科目.科目コード,")
        sql.AppendLine("  M_科目.科目名,")
        sql.AppendLine("  IIf(IsNull([現在残高]),0,[現在残高]),")
        sql.AppendLine("  M_科目.事業区分,")
        sql.AppendLine("  M_科目.使用,")
        sql.AppendLine("  M_科目.処理区分,")
        sql.AppendLine("  M_科目金額.残高")

        rR = New Recordset
        rR.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        Try
            Do Until rR.EOF
                Try
                    ' 処理区分 = -1 turns debit-minus-credit into credit-minus-debit for this account,
                    ' and any other value keeps debit-minus-credit.
                    If rR.Fields("処理区分").Value = -1 Then
                        MultipleKashikari = -1
                    Else
                        MultipleKashikari = 1
                    End If
                    If rR.Fields("処理区分").Value = -1 Then
                        MultipleKashikari = -1
                    Else
                        MultipleKashikari = 1
                    End If

                    ' Reads the T_集計 rows for this account; only the first row returned is used in
                    ' the balance below.
                    sqlT = New StringBuilder
                    'Ver.37.0(保留()  月次科目取得を履歴テーブルからに変更
                    sqlT.AppendLine("SELECT")
                    sqlT.AppendLine("  T_集計.借方計,")
                    sqlT.AppendLine("  T_集計.貸方計,")
                    sqlT.AppendLine("  T_集計.Year,")
                    sqlT.AppendLine("  T_集計.Month")
                    sqlT.AppendLine("FROM")
                    '###081
                    sqlT.AppendLine("  T_集計")
                    sqlT.AppendLine("WHERE")
                    sqlT.AppendLine("  T_集計.事業区分=" & BusinessType.ToString)

                    'Ver.37.0()
                    sqlT.AppendLine("  AND T_集計.固定コード = " & rR.Fields("固定コード").Value.ToString)
                    'Ver.24.3対応
                    MonthlyRecord = New Recordset
                    MonthlyRecord.Open(sqlT.ToString,
                                       DB,
                                       CursorTypeEnum.adOpenKeyset,
                                       LockTypeEnum.adLockReadOnly)
                    Try
                        If Not MonthlyRecord.EOF Then
                            ' 前月残 = 残高 (null taken as 0) + (借方計 − 貸方計) × sign. Example: 残高 1000,
                            ' 借方計 300, 貸方計 100 and 処理区分 -1 give 1000 − 300 + 100 = 800; with no
                            ' T_集計 row the value stays 1000.
                            cMe = IIf(IsDBNull(rR.Fields("残高").Value), 0, rR.Fields("残高").Value) + (MonthlyRecord.Fields("借方計").Value * MultipleKashikari) - _
                                                            (MonthlyRecord.Fields("貸方計").Value * MultipleKashikari)
                        Else
                            cMe = IIf(IsDBNull(rR.Fields("残高").Value), 0, rR.Fields("残高").Value)
                        End If
                    Finally
                        ' Closed in Finally so each account's recordset is released before the
                        ' next account is read.
                        MonthlyRecord.Close()
                    End Try

                    r1.AddNew()
                    r1.Fields("ID").Value = jn
                    r1.Fields("事業区分").Value = BusinessType
                    r1.Fields("科目名").Value = IIf(IsDBNull(rR.Fields("科目名").Value), "", rR.Fields("科目名").Value)
                    ' The @@@@ mask fits the code into four characters, padded with spaces on the
                    ' left, and a null code becomes four spaces.
                    r1.Fields("科目コード").Value = VB6.Format(IIf(IsDBNull(rR.Fields("科目コード").Value), "    ", rR.Fields("科目コード").Value), "@@@@")
                    r1.Fields("前月残").Value = cMe
                    r1.Fields("発生借方").Value = IIf(IsDBNull(rR.Fields("借方金額の合計").Value), 0, rR.Fields("借方金額の合計").Value)
                    r1.Fields("発生貸方").Value = IIf(IsDBNull(rR.Fields("貸方金額の合計").Value), 0, rR.Fields("貸方金額の合計").Value)
                    cN1 = IIf(IsDBNull(rR.Fields("借方金額の合計").Value), 0, rR.Fields("借方金額の合計").Value)
                    cN2 = IIf(IsDBNull(rR.Fields("貸方金額の合計").Value), 0, rR.Fields("貸方金額の合計").Value)
                    ' 当月残 applies this month's summed movements with the same sign. Continuing the
                    ' example, debits 200 and credits 50 give 800 − 200 + 50 = 650.
                    r1.Fields("当月残").Value = cMe + (cN1 * MultipleKashikari) - (cN2 * MultipleKashikari)
                    r1.Fields("固定コード").Value = IIf(IsDBNull(rR.Fields("固定コード").Value), "", rR.Fields("固定コード").Value)
                    cD += cN1
                    cK += cN2
                    ' Running totals: each row carries the sums of itself and all earlier rows, so
                    ' the last row holds the grand totals.
                    r1.Fields("借方合計").Value = cD
                    r1.Fields("貸方合計").Value = cK
                    ' Fix(jn / 48) + 1 puts IDs 1 to 47 on page 1 and each following block of 48
                    ' on the next page: jn 47 gives 1, 48 gives 2, 95 gives 2 and 96 gives 3.
                    r1.Fields("Page").Value = Fix(jn / 48) + 1
                    r1.Update()

                Catch ex As Exception
                    ' An error on one account is written to the console and stops the list, so
                    ' the caller never goes on with an incomplete RPT_日計表伝票.
                    Console.Write(ex.Message)
                    Throw
                End Try
                rR.MoveNext()
                jn += 1
            Loop
        Finally
            ' Both recordsets are closed whether the loop ends normally or through the rethrown
            ' error.
            rR.Close()
            r1.Close()
        End Try


    End Sub
#End Region

    ''' <summary>
    ''' Pairs a cell position with a CellAttr, both set together through the constructor.
    ''' </summary>
    Private Structure stKessai
        Dim Pos As Point
        Dim Attr As CellAttr

        Public Sub New(ByVal _pos As Point, ByVal _attr As CellAttr)
            Pos = _pos
            Attr = _attr
        End Sub
    End Structure

End Module
