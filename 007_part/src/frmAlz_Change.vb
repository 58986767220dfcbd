' Builds twelve-column monthly movement reports for three statement kinds from an accounting
' database and shows them as a VBReport print preview. Each print button first opens crosstab
' recordsets through BildKingakuSQL into form fields. CreateFieldIndex then maps each period month
' to a column of those recordsets in FieldList, and InitPrintKingakuFlag marks which month columns
' may show amounts. For each account, GetPrice, GetPrice_N or GetPriceZandaka fill a decimal array
' that is appended to the account's Kingaku list, and the cash and activity handlers derive
' subtotal rows from rows captured earlier in the same list. XLSPrint then pages the rows into the
' template through NextPage, so BildKingakuSQL, CreateFieldIndex and InitPrintKingakuFlag must run
' before any amount is read or printed.
Option Strict Off
Option Explicit On

Imports AdvanceSoftware.VBReport7
Imports PPLib
Imports ADODB

''' <summary>
''' Its handlers share state through fields: the recordsets opened by BildKingakuSQL, FieldList from
''' CreateFieldIndex, PrintKingaku from InitPrintKingakuFlag and PrintTitle for the preview.
''' </summary>
Friend Class frmAlz_Change

    Inherits System.Windows.Forms.Form

    Private ND As TreeNode

    '表ページ集計用変数
    Private LoopCount As Short
    ''' <summary>
    ''' Each print button sets this, and " 発生額推移" is appended to it to form the preview's document
    ''' title; the Load handler clears it.
    ''' </summary>
    Private PrintTitle As String

    ''' <summary>
    ''' Twelve-slot monthly arrays with indices 0 to 11; CrearData zeroes them together before a new
    ''' aggregation.
    ''' </summary>
    Private BS_Jiki(11) As Decimal
    Private BS_Touki(11) As Decimal
    Private BS_JyunShisan(11) As Decimal
    Private BS_Fusai_JyunShisan(11) As Decimal

    Private CS1_In(11) As Decimal
    Private CS1_Out(11) As Decimal
    Private CS2_In(11) As Decimal
    Private CS2_Out(11) As Decimal
    Private CS3_In(11) As Decimal
    Private CS3_Out(11) As Decimal
    Private CS_Touki(11) As Decimal
    Private CS_Zenki(11) As Decimal
    Private CS_ToukiMatu(11) As Decimal

    Private PL1_In(11) As Decimal
    Private PL1_Out(11) As Decimal
    Private PL2_In(11) As Decimal
    Private PL2_Out(11) As Decimal
    Private PL_Keijyo(11) As Decimal
    Private PL3_In(11) As Decimal
    Private PL3_Out(11) As Decimal
    Private PL_Touki(11) As Decimal
    Private PL_Zenki(11) As Decimal
    Private PL_ToukiMatu(11) As Decimal
    Private PL_KihonOut(11) As Decimal
    Private PL_KihonIn(11) As Decimal
    Private PL_SonotaOut(11) As Decimal
    Private PL_SonotaIn(11) As Decimal
    Private PL_Jiki(11) As Decimal


    Private ProgressFieldIndex As Integer
    ''' <summary>
    ''' Holds stField entries, one per period month in order from ModuleZaimu.FirstDay, at most 12.
    ''' CreateFieldIndex rebuilds it, and its positions are the indexes of every Price array and of
    ''' the **月 header cells.
    ''' </summary>
    Private FieldList As ArrayList

    ''' <summary>
    ''' Crosstab of summed H_残高.月借方合計 per 固定コード with one column per month number. BildKingakuSQL
    ''' opens it for non-BS kinds, and GetPrice reads it as the side that is added.
    ''' </summary>
    Private RS_L As ADODB.Recordset
    ''' <summary>
    ''' Same crosstab over H_残高.月貸方合計; GetPrice subtracts its values from the RS_L side.
    ''' </summary>
    Private RS_R As ADODB.Recordset
    ''' <summary>
    ''' One row per 固定コード with summed 借方計 and 貸方計 from T_集計, not split by month; GetPrice_N uses it
    ''' for the operating month.
    ''' </summary>
    Private RS_N As ADODB.Recordset
    ''' <summary>
    ''' Crosstab of summed 式当月残 from Q_集計金額_前, with columns keyed Year*100+Month; it is the source
    ''' of past months for the BS report.
    ''' </summary>
    Private RS_Z As ADODB.Recordset
    ''' <summary>
    ''' Unpivoted 式当月残 per 固定コード from Q_集計金額_当, giving the operating month's figure in
    ''' GetPriceZandaka.
    ''' </summary>
    Private RS_Z_N As Recordset

    ''' <summary>
    ''' One flag per month column. XLSPrint writes an amount only when the column's flag is True, so
    ''' later months of the period stay blank.
    ''' </summary>
    Private PrintKingaku(11) As Boolean

    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Prepares the RPT_グループ集計 work table for a kind. It deletes the table's rows, zeroes the
    ''' monthly arrays, picks a heading for BS, CF or PL (leaving early for any other kind), nulls
    ''' the twelve amount columns and reopens the crosstab recordsets. The outer Finally runs on
    ''' every exit, including the early Exit Sub, so the cursor, progress bar and message are reset
    ''' each time.
    ''' </summary>
    Private Sub Print(ByRef kamokuType As ClassKamoku.KamokuType, ByRef kamokuList As System.Collections.IList)


        Dim fn_Under(5) As String
        Dim fn_Upper(10) As String
        Dim PrintMode3 As Integer

        System.Windows.Forms.Cursor.Current = ModuleZaimuShare.MousePoint_1
        Try

            Dim sqlBuilder As New System.Text.StringBuilder

            ' The Jet-style DELETE * removes every row of the work table before totals are
            ' rebuilt.
            sqlBuilder.AppendLine("DELETE * FROM RPT_グループ集計")
            DB.Execute(sqlBuilder.ToString)


            ' Clears the in-memory monthly arrays so nothing from an earlier run carries over.
            Call CrearData()


            Dim shubetu1_name As String
            shubetu1_name = ""
            lblMsg.Text = " 科目を組み込んでいます。"
            Application.DoEvents()

            Select Case kamokuType
                Case ClassKamoku.KamokuType.KamokuBS
                    shubetu1_name = "貸借対照表 発生額推移表"

                Case ClassKamoku.KamokuType.KamokuCF
                    shubetu1_name = "資金収支計算書 発生額推移表"

                Case ClassKamoku.KamokuType.KamokuPL
                    shubetu1_name = "事業活動計算書 発生額推移表"

                ' Unknown kinds stop here; the Finally below still restores the UI.
                Case Else
                    Exit Sub
            End Select

            lblMsg.Text = " 金額初期化中．．．"
            System.Windows.Forms.Application.DoEvents()
            ' Blanks 金額_0 to 金額_11 on every row of the work table.
            SetNullData()

            lblMsg.Text = " 金額集計中．．．"
            System.Windows.Forms.Application.DoEvents()

            ' Reopens the recordset fields for this kind; BildKingakuSQL first closes any that are
            ' still open.
            BildKingakuSQL(kamokuType, kamokuList)

            sqlBuilder = New System.Text.StringBuilder
            sqlBuilder.AppendLine("SELECT")
            sqlBuilder.AppendLine("  *")
            sqlBuilder.AppendLine("FROM")
            sqlBuilder.AppendLine("  RPT_グループ集計")

            Dim RS As ADODB.Recordset
            RS = New ADODB.Recordset
            RS.Open(sqlBuilder.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
            Finally
                RS.Close()
            End Try

            ' Persists PrintMode3 as text under the PRINT section through VB's SaveSetting.
            Call SaveSetting(ExeName, "PRINT", "PRINT_MODE3", CStr(PrintMode3))

        Finally
            ' Runs on every exit path, restoring the normal cursor and clearing the progress bar
            ' and message.
            System.Windows.Forms.Cursor.Current = ModuleZaimuShare.MousePoint_0

            ProgressBar1.Value = 0

            lblMsg.Text = ""

        End Try

    End Sub

    ''' <summary>
    ''' Classifies a positioned account row by its 固定コード against the KAMOKU_TAISYAKU limits. A code
    ''' below KAMOKU_FUSAI gives 1, a code from KAMOKU_FUSAI up to but not including KAMOKU_JUNSISAN
    ''' gives 2, and the third branch gives 3. Any other row returns the Short default of 0. Field
    ''' values are compared through late binding under Option Strict Off.
    ''' </summary>
    Private Function GetPartCode_0(ByRef RS As ADODB.Recordset) As Short
        ' VB evaluates And before Or. The third test therefore passes for a code from
        ' KAMOKU_JUNSISAN to below 300000, or for a 固定コード equal to KAMOKU_JUNSISAN_GOKEI or
        ' KAMOKU_JIKI_KURIKOSI, or for a 集計先コード equal to KAMOKU_JIKI_KURIKOSI. A code of 300000 or
        ' more reaches 3 only through those equalities.
        If RS.Fields("固定コード").Value < ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI Then
            '資産
            GetPartCode_0 = 1
        ElseIf RS.Fields("固定コード").Value >= ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI _
          And RS.Fields("固定コード").Value < ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN Then
            '負債
            GetPartCode_0 = 2
        ElseIf RS.Fields("固定コード").Value >= ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN _
        And RS.Fields("固定コード").Value < 300000 _
        Or RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN_GOKEI _
        Or RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JIKI_KURIKOSI _
        Or RS.Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JIKI_KURIKOSI Then
            '純資産

            GetPartCode_0 = 3

        End If

    End Function

    ''' <summary>
    ''' Maps codes in pairs to a group: 1 or 2 give 1, 3 or 4 give 2, and 5 or 6 give 3. On that
    ''' range this equals (TargetCode + 1) \ 2, and any other code returns 0.
    ''' </summary>
    Private Function GetTypeCode(ByRef TargetCode As Short) As Short

        If TargetCode = 1 Or TargetCode = 2 Then
            GetTypeCode = 1
        ElseIf TargetCode = 3 Or TargetCode = 4 Then
            GetTypeCode = 2
        ElseIf TargetCode = 5 Or TargetCode = 6 Then
            GetTypeCode = 3
        End If

    End Function

    ''' <summary>
    ''' Returns 1 for an even code and 0 for an odd one; for example, 4 gives 1 and 5 gives 0. A
    ''' negative odd code also gives 0, because its Mod 2 is -1.
    ''' </summary>
    Private Function GetInAndOut(ByRef TargetCode As Short) As Short

        If TargetCode Mod 2 = 0 Then
            GetInAndOut = 1
        Else
            GetInAndOut = 0
        End If

    End Function

    ''' <summary>
    ''' Zeroes month slots 0 to 11 of the listed BS_, CS and PL arrays so a new aggregation starts
    ''' from nothing.
    ''' </summary>
    Private Sub CrearData()

        Dim I As Short
        For I = 0 To 11
            BS_Jiki(I) = 0
            BS_Touki(I) = 0
            BS_JyunShisan(I) = 0
            BS_Fusai_JyunShisan(I) = 0

            CS1_In(I) = 0
            CS1_Out(I) = 0
            CS2_In(I) = 0
            CS2_Out(I) = 0
            CS3_In(I) = 0
            CS3_Out(I) = 0
            CS_Touki(I) = 0
            CS_Zenki(I) = 0
            CS_ToukiMatu(I) = 0

            PL1_In(I) = 0
            PL1_Out(I) = 0
            PL2_In(I) = 0
            PL2_Out(I) = 0
            PL3_In(I) = 0
            PL3_Out(I) = 0
            PL_Touki(I) = 0
            PL_Zenki(I) = 0
            PL_ToukiMatu(I) = 0
            PL_KihonOut(I) = 0
            PL_KihonIn(I) = 0
            PL_SonotaOut(I) = 0
            PL_SonotaIn(I) = 0
            PL_Jiki(I) = 0

        Next I

    End Sub

    ''' <summary>
    ''' Builds one UPDATE with no WHERE clause, so every row of RPT_グループ集計 gets NULL in 金額_0 through
    ''' 金額_11.
    ''' </summary>
    Private Sub SetNullData()

        Dim sqlBuilder As New System.Text.StringBuilder

        sqlBuilder.AppendLine("UPDATE RPT_グループ集計 SET")

        For i As Integer = 0 To 11
            sqlBuilder.AppendLine("  金額_" & i.ToString & " = NULL")
            ' A comma goes between assignments but not after 金額_11, since a trailing comma would
            ' make the statement invalid.
            If i < 11 Then
                sqlBuilder.AppendLine(",")
            End If
        Next i

        DB.Execute(sqlBuilder.ToString)

    End Sub

    ''' <summary>
    ''' Opens the recordsets a report kind reads: BS opens RS_Z and RS_Z_N, and every other kind
    ''' opens RS_L, RS_R and RS_N. Each field is closed first if it is still open, so repeated
    ''' button clicks replace recordsets rather than stack them. All use client-side cursors with
    ''' the Optimize property set on 固定コード, which has ADO build a local index for the per-account
    ''' lookups by code that follow. BusinessType is concatenated into each WHERE, so only one 事業区分
    ''' is read.
    ''' </summary>
    Private Sub BildKingakuSQL(ByRef kamokuType As ClassKamoku.KamokuType _
                               , ByRef kamokuList As System.Collections.IList)

        Dim sql_L(11) As String
        Dim sql_R(11) As String

        Dim sqlBuilder As System.Text.StringBuilder
        If kamokuType = ClassKamoku.KamokuType.KamokuBS Then

            sqlBuilder = New System.Text.StringBuilder
            sqlBuilder.AppendLine("TRANSFORM")
            sqlBuilder.AppendLine("  SUM(Q_集計金額_前.式当月残) AS 値")
            sqlBuilder.AppendLine("SELECT")
            sqlBuilder.AppendLine("  Q_集計金額_前.固定コード")
            sqlBuilder.AppendLine("FROM")
            sqlBuilder.AppendLine("  Q_集計金額_前")
            sqlBuilder.AppendLine("WHERE")
            sqlBuilder.AppendLine("  Q_集計金額_前.事業区分 = " & BusinessType.ToString)
            sqlBuilder.AppendLine("GROUP BY")
            sqlBuilder.AppendLine("  Q_集計金額_前.固定コード")
            sqlBuilder.AppendLine("PIVOT")
            ' The pivot key joins year and month; for example, year Y and month 4 give column
            ' Y*100+4, which CreateFieldIndex decodes with Mod 100.
            sqlBuilder.AppendLine("(Q_集計金額_前.Year * 100) + Q_集計金額_前.Month")
            If RS_Z IsNot Nothing AndAlso RS_Z.State <> ADODB.ObjectStateEnum.adStateClosed Then RS_Z.Close()
            RS_Z = New ADODB.Recordset
            RS_Z.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            RS_Z.Open(sqlBuilder.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            RS_Z.Fields("固定コード").Properties("Optimize").Value = True

            sqlBuilder = New System.Text.StringBuilder
            ' Not pivoted: each row has one 式当月残, read for the operating month only.
            sqlBuilder.AppendLine("SELECT")
            sqlBuilder.AppendLine("  固定コード,")
            sqlBuilder.AppendLine("  式当月残")
            sqlBuilder.AppendLine("FROM")
            sqlBuilder.AppendLine("  Q_集計金額_当")
            sqlBuilder.AppendLine("WHERE")
            sqlBuilder.AppendLine("  事業区分 = " & BusinessType.ToString)
            If RS_Z_N IsNot Nothing AndAlso RS_Z_N.State <> ADODB.ObjectStateEnum.adStateClosed Then RS_Z_N.Close()
            RS_Z_N = New ADODB.Recordset
            RS_Z_N.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            RS_Z_N.Open(sqlBuilder.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            RS_Z_N.Fields("固定コード").Properties("Optimize").Value = True
        Else

            sqlBuilder = New System.Text.StringBuilder
            sqlBuilder.AppendLine("TRANSFORM")
            sqlBuilder.AppendLine("  SUM(H_残高.月借方合計) AS 値")
            sqlBuilder.AppendLine("SELECT")
            sqlBuilder.AppendLine("  H_残高.固定コード")
            sqlBuilder.AppendLine("FROM")
            sqlBuilder.AppendLine("  H_残高")
            sqlBuilder.AppendLine("WHERE")
            sqlBuilder.AppendLine("  H_残高.事業区分 = " & BusinessType.ToString)
            sqlBuilder.AppendLine("GROUP BY")
            sqlBuilder.AppendLine("  H_残高.固定コード")
            sqlBuilder.AppendLine("PIVOT")
            ' Pivot columns are named by the bare month number, "1" to "12", which
            ' CreateFieldIndex matches to each period month.
            sqlBuilder.AppendLine("  H_残高.Month")
            If RS_L IsNot Nothing AndAlso RS_L.State <> ADODB.ObjectStateEnum.adStateClosed Then RS_L.Close()
            RS_L = New ADODB.Recordset
            RS_L.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' With a client cursor location ADO supplies a static cursor, so RS_L stays scrollable
            ' for repeated lookups even though forward-only is requested.
            RS_L.Open(sqlBuilder.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            RS_L.Fields("固定コード").Properties("Optimize").Value = True

            sqlBuilder = New System.Text.StringBuilder
            sqlBuilder.AppendLine("TRANSFORM")
            sqlBuilder.AppendLine("  SUM(H_残高.月貸方合計) AS 値")
            sqlBuilder.AppendLine("SELECT")
            sqlBuilder.AppendLine("  H_残高.固定コード")
            sqlBuilder.AppendLine("FROM")
            sqlBuilder.AppendLine("  H_残高")
            sqlBuilder.AppendLine("WHERE")
            sqlBuilder.AppendLine("  H_残高.事業区分 = " & BusinessType.ToString)

            sqlBuilder.AppendLine("GROUP BY")
            sqlBuilder.AppendLine("  H_残高.固定コード")
            sqlBuilder.AppendLine("PIVOT")
            sqlBuilder.AppendLine("  H_残高.Month")
            If RS_R IsNot Nothing AndAlso RS_R.State <> ADODB.ObjectStateEnum.adStateClosed Then RS_R.Close()
            RS_R = New ADODB.Recordset
            RS_R.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            RS_R.Open(sqlBuilder.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            RS_R.Fields("固定コード").Properties("Optimize").Value = True

            ' Totals 借方計 and 貸方計 per 固定コード over T_集計 with no month split; GetPrice_N subtracts one
            ' from the other.
            sqlBuilder = New System.Text.StringBuilder
            sqlBuilder.AppendLine("SELECT")
            sqlBuilder.AppendLine("  T_集計.固定コード,")
            sqlBuilder.AppendLine("  SUM(T_集計.借方計) AS 借方計の合計,")
            sqlBuilder.AppendLine("  SUM(T_集計.貸方計) AS 貸方計の合計")
            sqlBuilder.AppendLine("FROM")
            sqlBuilder.AppendLine("  T_集計")
            sqlBuilder.AppendLine("WHERE")
            sqlBuilder.AppendLine("  T_集計.事業区分 = " & BusinessType.ToString)

            sqlBuilder.AppendLine("GROUP BY")
            sqlBuilder.AppendLine("  T_集計.固定コード")
            If RS_N IsNot Nothing AndAlso RS_N.State <> ADODB.ObjectStateEnum.adStateClosed Then RS_N.Close()
            RS_N = New ADODB.Recordset
            RS_N.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            RS_N.Open(sqlBuilder.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            RS_N.Fields("固定コード").Properties("Optimize").Value = True
        End If

    End Sub


    ''' <summary>
    ''' Fills ResPrice for one account from the two crosstabs. Each month column found in RS_L is
    ''' multiplied by SyoriKubun and stored, then the RS_R value times SyoriKubun is subtracted. For
    ''' example, a month with 500 on the left, 200 on the right and SyoriKubun 1 ends at 300, and
    ''' with SyoriKubun -1 it ends at -300. A null cell counts as 0, and a month whose stField index
    ''' is -1, or an account missing from a recordset, leaves that slot as it was. FieldList must
    ''' come from these same recordsets, and ResPrice needs at least FieldList.Count slots.
    ''' </summary>
    Private Sub GetPrice(ByRef RS_L As ADODB.Recordset, ByRef RS_R As ADODB.Recordset, ByRef kamoku As ClassKamoku.stKamoku, ByRef ResPrice() As Decimal)
        Dim GetLeftPrice(ResPrice.Length - 1) As Decimal
        Dim GetRightPrice(ResPrice.Length - 1) As Decimal
        Dim Fld As stField


        ' Each side has its own Try, so a failure on the left crosstab still lets the right side
        ' be subtracted. Errors are swallowed, and the slot keeps its current value.
        Try
            ADOFindFirst(RS_L, "固定コード = " & kamoku.KoteiCode.ToString)
            If RS_L.EOF = False Then

                For i As Integer = 0 To FieldList.Count - 1
                    Fld = FieldList(i)

                    If Fld.Index_L >= 0 Then
                        ' The left value is assigned, not added, so each mapped month starts from
                        ' the RS_L figure.
                        ResPrice(i) = If(IsDBNull(RS_L.Fields(Fld.Index_L).Value), 0, RS_L.Fields(Fld.Index_L).Value) * kamoku.SyoriKubun
                    End If
                Next
            End If

        Catch ex As Exception

        End Try

        Try
            ADOFindFirst(RS_R, "固定コード = " & kamoku.KoteiCode.ToString)

            If RS_R.EOF = False Then

                For i As Integer = 0 To FieldList.Count - 1
                    Fld = FieldList(i)

                    If Fld.Index_R >= 0 Then
                        ' The same sign factor applies, so the result is (left - right) *
                        ' SyoriKubun.
                        ResPrice(i) = ResPrice(i) - (If(IsDBNull(RS_R.Fields(Fld.Index_R).Value), 0, RS_R.Fields(Fld.Index_R).Value) * kamoku.SyoriKubun)

                    End If
                Next

            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fills ResPrice for one account on the BS report. Slots before NowMonthNo take the matching
    ''' RS_Z crosstab column, the slot at NowMonthNo takes 式当月残 from RS_Z_N, and the loop then
    ''' stops, so later slots stay 0. For example, NowMonthNo 2 fills slots 0 and 1 from RS_Z and
    ''' slot 2 from RS_Z_N, leaving slots 3 to 11 at 0. These balances are used as they are, without
    ''' SyoriKubun. When RS_Z lacks the account nothing is filled, not even the current month,
    ''' because the whole loop sits under that test.
    ''' </summary>
    Private Sub GetPriceZandaka(ByRef kamoku As ClassKamoku.stKamoku, ByRef ResPrice() As Decimal, ByVal NowMonthNo As Integer)
        Dim GetLeftPrice(ResPrice.Length - 1) As Decimal
        Dim Fld As stField

        Try

            ADOFindFirst(RS_Z, "固定コード = " & kamoku.KoteiCode.ToString)
            If RS_Z.EOF = False Then
                For i As Integer = 0 To FieldList.Count - 1
                    If i < NowMonthNo Then
                        Fld = FieldList(i)
                        If Fld.Index_L >= 0 Then

                            ResPrice(i) = If(IsDBNull(RS_Z.Fields(Fld.Index_L).Value), 0, RS_Z.Fields(Fld.Index_L).Value)

                        End If
                    Else
                        ADOFindFirst(RS_Z_N, "固定コード = " & kamoku.KoteiCode.ToString)
                        ' An account absent from the current query leaves the operating month at
                        ' 0; either way the loop ends here.
                        If (RS_Z_N.EOF = True) Then Exit For

                        ResPrice(i) = If(IsDBNull(RS_Z_N.Fields("式当月残").Value), 0, RS_Z_N.Fields("式当月残").Value)
                        Exit For


                    End If

                Next
            End If

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Sets ResPrice to (summed 借方計 - summed 貸方計) * SyoriKubun for the account from RS_N. Callers
    ''' pass Price(ProgressIndex_L) by reference, so this replaces the operating month's value from
    ''' GetPrice. ResPrice is zeroed first, so an account absent from RS_N, or a failed read, leaves
    ''' that month at 0.
    ''' </summary>
    Private Sub GetPrice_N(ByRef RS_N As ADODB.Recordset, ByRef kamoku As ClassKamoku.stKamoku, ByRef ResPrice As Decimal)

        ResPrice = 0

        Try
            ADOFindFirst(RS_N, "固定コード = " & kamoku.KoteiCode.ToString)
            If RS_N.EOF = False Then

                ResPrice = If(IsDBNull(RS_N.Fields("借方計の合計").Value), 0, RS_N.Fields("借方計の合計").Value) * kamoku.SyoriKubun
                ResPrice = ResPrice - (If(IsDBNull(RS_N.Fields("貸方計の合計").Value), 0, RS_N.Fields("貸方計の合計").Value) * kamoku.SyoriKubun)

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sets up the form. It adds the GetKeiriName text to the caption, hides the message, opens and
    ''' closes a month crosstab, and restores the view mode from the CHANGE1_VIEW_MODE setting. A
    ''' saved 0 checks _optKamokuView_1, and any other value checks _optKamokuView_0; checking
    ''' raises CheckedChanged, which writes the same value back.
    ''' </summary>
    Private Sub frmAlz_Change_1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Text = Me.Text & " - " & GetKeiriName()

        lblMsg.Visible = False

        ProgressBar1.Value = 0

        Dim Name(11) As String

        Name(0) = "4"
        Name(1) = "5"
        Name(2) = "6"
        Name(3) = "7"
        Name(4) = "8"
        Name(5) = "9"
        Name(6) = "10"
        Name(7) = "11"
        Name(8) = "12"
        Name(9) = "1"
        Name(10) = "2"
        Name(11) = "3"

        Dim sqlBuilder As New System.Text.StringBuilder

        sqlBuilder.AppendLine("TRANSFORM")
        sqlBuilder.AppendLine("  SUM(H_残高.月借方合計) AS 値")
        sqlBuilder.AppendLine("SELECT")
        sqlBuilder.AppendLine("  H_残高.固定コード")
        sqlBuilder.AppendLine("FROM")
        sqlBuilder.AppendLine("  H_残高")
        sqlBuilder.AppendLine("WHERE")
        sqlBuilder.AppendLine("  H_残高.事業区分 = " & BusinessType)
        sqlBuilder.AppendLine("GROUP BY")
        sqlBuilder.AppendLine("  H_残高.固定コード")
        sqlBuilder.AppendLine("ORDER BY")
        sqlBuilder.AppendLine("  H_残高.固定コード")
        sqlBuilder.AppendLine("PIVOT")
        sqlBuilder.AppendLine("  H_残高.Month")


        Dim RS As New Recordset
        RS.Open(sqlBuilder.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            Dim i As Short
            For i = 0 To 11
                Dim flag As Boolean
                flag = False

                If flag = True Then
                    ProgressFieldIndex = i
                End If
            Next
            Dim ViewMode As Short
            ' GetSetting returns text, with "0" as the default, and Option Strict Off converts it
            ' to Short, so stored text that is not a number fails the conversion.
            ViewMode = GetSetting(ExeName, "VALUE", "CHANGE1_VIEW_MODE", CStr(0))
            If ViewMode = 0 Then
                _optKamokuView_1.Checked = True
            Else
                _optKamokuView_0.Checked = True
            End If

        Finally
            RS.Close()
        End Try

        PrintTitle = ""

    End Sub

    ''' <summary>
    ''' Shared by both view radio buttons. Both raise CheckedChanged on a switch, so only the one
    ''' becoming checked saves. It stores 0 when _optKamokuView_1 is checked and 1 otherwise, the
    ''' same encoding the Load handler reads back. In XLSPrint, _optKamokuView_0 prints every
    ''' account, while _optKamokuView_1 prints only rows that pass the amount test.
    ''' </summary>
    Private Sub optKamokuView_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optKamokuView_1.CheckedChanged, _optKamokuView_0.CheckedChanged

        ' eventSender is typed Object; reading Checked on it relies on the late binding that
        ' Option Strict Off allows.
        If eventSender.Checked Then

            Dim Index As Integer = CType(eventSender, System.Windows.Forms.RadioButton).Tag
            Dim ViewMode As Integer
            If _optKamokuView_1.Checked = True Then
                ViewMode = 0
            Else
                ViewMode = 1
            End If
            Call SaveSetting(ExeName, "VALUE", "CHANGE1_VIEW_MODE", CStr(ViewMode))
        End If
    End Sub

    Private Sub frmAlz_Change_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    ''' <summary>
    ''' Starts a report page from the 発生額推移 template sheet and fills its header cells. These are the
    ''' title chosen by kind with the report year in full-width characters, the GetShisetuName and
    ''' GetKeiriName texts, and one **月 cell per FieldList entry. XlsReport must already be started
    ''' with Report.Start and Report.File, and FieldList must be built. The method returns
    ''' XlsReport.ErrorNo so callers can stop on the first page error.
    ''' </summary>
    Private Function NextPage( _
                    ByVal Page As Integer, ByVal kamokuType As ClassKamoku.KamokuType) As AdvanceSoftware.VBReport7.ErrorNo

        Dim AccountName As String = ""

        XlsReport.Page.Start("発生額推移", "1")

        Dim wideYear As String = StrConv(ModuleZaimu.DispReportYear, VbStrConv.Wide)

        Select Case kamokuType
            Case ClassKamoku.KamokuType.KamokuBS
                XlsReport.Cell("**タイトル").Value = wideYear & " 貸借対照　発生額推移"

            Case ClassKamoku.KamokuType.KamokuCF
                XlsReport.Cell("**タイトル").Value = wideYear & " 資金収支　発生額推移"

            Case Else
                XlsReport.Cell("**タイトル").Value = wideYear & " 事業活動　発生額推移"

        End Select


        XlsReport.Cell("**施設名").Value = GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = GetKeiriName()

        For I As Integer = 0 To FieldList.Count - 1
            ' Month labels come from FieldList; for example, entry 0 with month "4" writes a
            ' full-width 4 followed by 月 into **月1.
            XlsReport.Cell("**月" & (I + 1).ToString).Value = StrConv(CType(FieldList(I), stField).Month, VbStrConv.Wide) & "月"
        Next

        ' These are Excel header/footer codes: &"ＭＳ ゴシック" sets the font, &09 sets size 9, &P / &N
        ' prints the page and page count in the centre, and &D prints the date on the right.
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        Return (XlsReport.ErrorNo)

    End Function


    ''' <summary>
    ''' Renders the accounts into the template and shows the preview modally. Each account's first
    ''' Kingaku array supplies the twelve amounts. A row is written for every account when
    ''' _optKamokuView_0 is checked, and otherwise only when printsRow holds. Rows fill indexes 0 to
    ''' 51 of a page, and a printed row beyond that closes the page and opens a new one through
    ''' NextPage. A page-start error shows the report's message, disposes the preview and returns,
    ''' while an error on one account is written to the console and the loop moves on.
    ''' </summary>
    Private Sub XLSPrint(ByRef kamokuType As ClassKamoku.KamokuType, ByRef kamokuList As System.Collections.IList)
        Dim PageNo As Integer = 1
        Dim rowCount As Integer = 0

        Dim cellRange As String

        Select Case kamokuType
            Case ClassKamoku.KamokuType.KamokuBS

                lblMsg.Text = " 貸借対照 発生額推移  印刷中．．．"
            Case ClassKamoku.KamokuType.KamokuCF

                lblMsg.Text = " 資金収支 発生額推移  印刷中．．．"
            Case Else

                lblMsg.Text = " 事業活動 発生額推移  印刷中．．．"
        End Select

        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ProgressBar1.Minimum = 0
        ' The bar counts accounts, so it advances once per account whether or not the row prints.
        ProgressBar1.Maximum = kamokuList.Count
        ProgressBar1.Value = 0

        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport

        ' The template path is fixed relative to the executable's folder, under P_XLT.
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\分析.XLT"

        _viewerControl = New PPLib.frmPreview

        _viewerControl.WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()

        _viewerControl.DocumentTitle = PrintTitle & " 発生額推移"

        XlsReport.Report.Start()
        XlsReport.Report.File()

        ' The first page is opened before the loop so the first row has a page to land on.
        If NextPage(PageNo, kamokuType) <> ErrorNo.None Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            _viewerControl.Dispose()
            Exit Sub
        End If

        Dim RecCount As Integer

        RecCount = 0
        cellRange = ""

        For Each kamoku As ClassKamoku.stKamoku In kamokuList

            Try

                Dim BorderColor As AdvanceSoftware.VBReport7.xlColor

                ' Thirteen zeroed slots, used as they are when the account carries no amounts, so
                ' the test below sees only zeros.
                Dim kingaku(12) As Decimal


                If kamoku.Kingaku.Count > 0 Then
                    ' Only the first stored array is used; each click handler builds a fresh
                    ' account list and appends one array per account.
                    kingaku = CType(kamoku.Kingaku.Item(0), Decimal())
                End If

                ' In used-only mode, a row prints if it has any amount or PrintFlag is set.
                Dim printsRow As Boolean = _optKamokuView_0.Checked OrElse CheckKingakuAllZero(kingaku) OrElse kamoku.PrintFlag

                ' A page holds rows 0 to 51. A printed row that does not fit ends the page and starts
                ' another from the template before its shading, so the shading lands on the new page.
                If printsRow AndAlso rowCount > 51 Then
                    PageNo = PageNo + 1
                    rowCount = 0
                    XlsReport.Page.End()
                    If NextPage(PageNo, kamokuType) <> ErrorNo.None Then
                        MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _viewerControl.Dispose()
                        Exit Sub
                    End If
                End If

                ' Shading applies only to printed rows with a non-zero Votes; 99 selects one
                ' template colour and any other non-zero value selects the second.
                If kamoku.Votes <> 0 AndAlso printsRow Then
                    If kamoku.Votes = 99 Then
                        BorderColor = CType(1879048214, AdvanceSoftware.VBReport7.xlColor)

                        XlsReport.Cell("**科目名", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額1", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額2", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額3", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額4", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額5", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額6", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額7", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額8", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額9", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額10", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額11", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額12", 0, rowCount).Attr.BackColor = BorderColor

                    Else
                        BorderColor = CType(1879048233, AdvanceSoftware.VBReport7.xlColor)

                        XlsReport.Cell("**科目名", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額1", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額2", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額3", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額4", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額5", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額6", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額7", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額8", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額9", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額10", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額11", 0, rowCount).Attr.BackColor = BorderColor
                        XlsReport.Cell("**月金額12", 0, rowCount).Attr.BackColor = BorderColor
                    End If

                End If

                ' In full mode every account takes a row, with or without amounts.
                If _optKamokuView_0.Checked = True Then

                    XlsReport.Cell("**科目名", 0, rowCount).Value = ClassKamoku.SpaceKamokuName(kamoku.Syubetu, kamoku.PrintKamokuName)
                    ' Rows with a KoteiCode of 0 or less show only the name.
                    If kamoku.KoteiCode > 0 Then
                        If PrintKingaku(0) = True Then
                            ' "#,##0" groups thousands with no decimals; for example, 1234567
                            ' prints as 1,234,567 and -500 as -500.
                            XlsReport.Cell("**月金額1", 0, rowCount).Value = kingaku(0).ToString("#,##0")

                        End If

                        If PrintKingaku(1) = True Then
                            XlsReport.Cell("**月金額2", 0, rowCount).Value = kingaku(1).ToString("#,##0")

                        End If
                        If PrintKingaku(2) = True Then
                            XlsReport.Cell("**月金額3", 0, rowCount).Value = kingaku(2).ToString("#,##0")

                        End If
                        If PrintKingaku(3) = True Then
                            XlsReport.Cell("**月金額4", 0, rowCount).Value = kingaku(3).ToString("#,##0")

                        End If
                        If PrintKingaku(4) = True Then
                            XlsReport.Cell("**月金額5", 0, rowCount).Value = kingaku(4).ToString("#,##0")

                        End If
                        If PrintKingaku(5) = True Then
                            XlsReport.Cell("**月金額6", 0, rowCount).Value = kingaku(5).ToString("#,##0")

                        End If
                        If PrintKingaku(6) = True Then
                            XlsReport.Cell("**月金額7", 0, rowCount).Value = kingaku(6).ToString("#,##0")

                        End If
                        If PrintKingaku(7) = True Then
                            XlsReport.Cell("**月金額8", 0, rowCount).Value = kingaku(7).ToString("#,##0")

                        End If
                        If PrintKingaku(8) = True Then
                            XlsReport.Cell("**月金額9", 0, rowCount).Value = kingaku(8).ToString("#,##0")

                        End If
                        If PrintKingaku(9) = True Then
                            XlsReport.Cell("**月金額10", 0, rowCount).Value = kingaku(9).ToString("#,##0")

                        End If
                        If PrintKingaku(10) = True Then
                            XlsReport.Cell("**月金額11", 0, rowCount).Value = kingaku(10).ToString("#,##0")

                        End If
                        If PrintKingaku(11) = True Then
                            XlsReport.Cell("**月金額12", 0, rowCount).Value = kingaku(11).ToString("#,##0")

                        End If
                    End If

                    ' Sheet rows start at 6, so row index 0 underlines B6:BZ6 and index 50
                    ' underlines B56:BZ56; index 51 gets no line from here.
                    If rowCount < 51 Then
                        cellRange = "B" & CStr(rowCount + 6) & ":BZ" & CStr(rowCount + 6)
                        XlsReport.Cell(cellRange).Attr.LineBottom( _
                                                     AdvanceSoftware.VBReport7.BorderStyle.Thin, _
                                                     AdvanceSoftware.VBReport7.xlColor.Black)
                    End If

                    rowCount = rowCount + 1

                Else

                    ' In used-only mode a skipped row takes no row index, so the next printed row
                    ' fills the same position.
                    If printsRow Then
                        XlsReport.Cell("**科目名", 0, rowCount).Value = ClassKamoku.SpaceKamokuName(kamoku.Syubetu, kamoku.PrintKamokuName)
                        If kamoku.KoteiCode > 0 Then
                            If PrintKingaku(0) = True Then
                                XlsReport.Cell("**月金額1", 0, rowCount).Value = kingaku(0).ToString("#,##0")

                            End If

                            If PrintKingaku(1) = True Then
                                XlsReport.Cell("**月金額2", 0, rowCount).Value = kingaku(1).ToString("#,##0")

                            End If
                            If PrintKingaku(2) = True Then
                                XlsReport.Cell("**月金額3", 0, rowCount).Value = kingaku(2).ToString("#,##0")

                            End If
                            If PrintKingaku(3) = True Then
                                XlsReport.Cell("**月金額4", 0, rowCount).Value = kingaku(3).ToString("#,##0")

                            End If
                            If PrintKingaku(4) = True Then
                                XlsReport.Cell("**月金額5", 0, rowCount).Value = kingaku(4).ToString("#,##0")

                            End If
                            If PrintKingaku(5) = True Then
                                XlsReport.Cell("**月金額6", 0, rowCount).Value = kingaku(5).ToString("#,##0")

                            End If
                            If PrintKingaku(6) = True Then
                                XlsReport.Cell("**月金額7", 0, rowCount).Value = kingaku(6).ToString("#,##0")

                            End If
                            If PrintKingaku(7) = True Then
                                XlsReport.Cell("**月金額8", 0, rowCount).Value = kingaku(7).ToString("#,##0")

                            End If
                            If PrintKingaku(8) = True Then
                                XlsReport.Cell("**月金額9", 0, rowCount).Value = kingaku(8).ToString("#,##0")

                            End If
                            If PrintKingaku(9) = True Then
                                XlsReport.Cell("**月金額10", 0, rowCount).Value = kingaku(9).ToString("#,##0")

                            End If
                            If PrintKingaku(10) = True Then
                                XlsReport.Cell("**月金額11", 0, rowCount).Value = kingaku(10).ToString("#,##0")

                            End If
                            If PrintKingaku(11) = True Then
                                XlsReport.Cell("**月金額12", 0, rowCount).Value = kingaku(11).ToString("#,##0")

                            End If
                        End If

                        If rowCount < 51 Then
                            cellRange = "B" & CStr(rowCount + 6) & ":BZ" & CStr(rowCount + 6)
                            XlsReport.Cell(cellRange).Attr.LineBottom( _
                                                         AdvanceSoftware.VBReport7.BorderStyle.Thin, _
                                                         AdvanceSoftware.VBReport7.xlColor.Black)
                        End If

                        rowCount = rowCount + 1

                    End If
                End If
            Catch ex As Exception
                ' Logs the message and continues with the next account.
                Console.Write(ex.Message)
            End Try

            ProgressBar1.Value = ProgressBar1.Value + 1
        Next kamoku

        ' The last page and the report are closed before handing over, so TotalCount includes the
        ' final page.
        XlsReport.Page.End()
        XlsReport.Report.End()

        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        ' Blocks until the preview window closes.
        _viewerControl.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Returns True as soon as any element is non-zero, and False for an array of zeros or an empty
    ''' one. For example, {0, 0, 5} returns True at index 2, so True means the row has at least one
    ''' amount.
    ''' </summary>
    Private Function CheckKingakuAllZero(ByRef kingaku() As Decimal) As Boolean


        Dim Res As Boolean = False


        For i As Integer = 0 To kingaku.Length - 1
            If kingaku(i) <> 0 Then
                Res = True
                Exit For
            End If
        Next

        Return Res

    End Function

    ''' <summary>
    ''' Marks month columns 0 through the column of OperateMonth as printable, treating column 0 as
    ''' month 4 and wrapping after 12. Months 1 to 3 map to 12 + month - 4, so 1 gives 9 and 3 gives
    ''' 11. Months 4 to 12 map to month - 4, so 6 gives 2 and columns 0, 1 and 2 print. OperateMonth
    ''' must be 1 to 12; a value of 0, for instance, gives -4, and no column prints.
    ''' </summary>
    Private Sub InitPrintKingakuFlag()
        Dim i As Integer
        Dim StartCol As Integer

        For i = 0 To PrintKingaku.Length - 1
            PrintKingaku(i) = False
        Next

        StartCol = 0

        If OperateMonth >= 1 AndAlso OperateMonth <= 3 Then
            StartCol = StartCol + (12 + OperateMonth)

            StartCol = StartCol - 4
        Else
            StartCol = OperateMonth - 4
        End If

        For i = 0 To StartCol

            PrintKingaku(i) = True

        Next

    End Sub
    ''' <summary>
    ''' Builds and prints the BS report. It loads the account list for BusinessType, opens RS_Z and
    ''' RS_Z_N, maps months from RS_Z and finds the FieldList position of OperateMonth. It then
    ''' fills each account's months up to that position with GetPriceZandaka and passes the list to
    ''' XLSPrint. The Finally restores the cursor even when an exception leaves the method.
    ''' </summary>
    Private Sub comPrintTaisyaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPrintTaisyaku.Click

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        System.Windows.Forms.Cursor.Current = ModuleZaimuShare.MousePoint_1
        Try
            '印刷データ作成
            PrintTitle = "貸借対照表"

            Dim kamokuBs1 As New ClassKamokuBS(BusinessType, ClassKamoku.KamokuListMode.Kijun)

            BildKingakuSQL(ClassKamoku.KamokuType.KamokuBS, kamokuBs1.List)

            Dim ProgressIndex_L As Integer


            Dim Fld As stField

            ' The single-recordset overload points both Index_L and Index_R at the RS_Z column for
            ' each month.
            Call CreateFieldIndex(RS_Z)

            lblMsg.Visible = True
            ProgressBar1.Visible = True
            lblMsg.Text = PrintTitle & " 印刷データ作成中．．．"
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = FieldList.Count + (kamokuBs1.Count * 2)
            ProgressBar1.Value = 0

            Call InitPrintKingakuFlag()

            For i As Integer = 0 To FieldList.Count - 1
                Fld = CType(FieldList(i), stField)
                ' Fld.Month is text and OperateMonth a number; Option Strict Off compares them
                ' numerically, so "6" matches 6. When no month matches, ProgressIndex_L stays 0.
                If Fld.Month = OperateMonth Then
                    ProgressIndex_L = i
                    Exit For
                End If

                ' Only months before the match advance the bar; it is set to Maximum after the
                ' account loop.
                ProgressBar1.Value = ProgressBar1.Value + 1

            Next

            For Each kamoku As ClassKamoku.stKamoku In kamokuBs1.List
                ' A new array per account keeps each account's Kingaku entry independent of the
                ' next.
                Dim Price(FieldList.Count - 1) As Decimal
                GetPriceZandaka(kamoku, Price, ProgressIndex_L)

                If kamoku.Kingaku Is Nothing Then
                    kamoku.Kingaku = New ArrayList
                End If
                ' XLSPrint reads item 0 of this list.
                kamoku.Kingaku.Add(Price)

                ProgressBar1.Value = ProgressBar1.Value + 1


            Next

            ProgressBar1.Value = ProgressBar1.Maximum

            Call XLSPrint(ClassKamoku.KamokuType.KamokuBS, kamokuBs1.List)

        Finally
            System.Windows.Forms.Cursor.Current = ModuleZaimuShare.MousePoint_0
        End Try

        lblMsg.Visible = False
        ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Per-month holders for the three inflow subtotals captured while the CF account list is
    ''' walked; stCF_OUT and stCF_ToukiSagaku below have the same shape.
    ''' </summary>
    Private Structure stCF_IN
        Dim Jigyou As stKingaku
        Dim Shisetu As stKingaku
        Dim Sonota As stKingaku

    End Structure

    Private Structure stCF_OUT
        Dim Jigyou As stKingaku
        Dim Shisetu As stKingaku
        Dim Sonota As stKingaku

    End Structure

    Private Structure stCF_ToukiSagaku
        Dim Jigyou As stKingaku
        Dim Shisetu As stKingaku
        Dim Sonota As stKingaku

    End Structure

    ''' <summary>
    ''' One period month: Month is the month number as text. Index_L and Index_R are the positions
    ''' of that month's column in the left and right recordsets, or -1 when the recordset has no
    ''' such column.
    ''' </summary>
    Private Structure stField
        Dim Month As String
        Dim Index_L As Integer
        Dim Index_R As Integer
    End Structure

    ''' <summary>
    ''' Wraps a single Decimal; InitializeKingaku resets it.
    ''' </summary>
    Private Structure stKingaku
        Dim Zandaka As Decimal

    End Structure

    ''' <summary>
    ''' PL counterparts of the CF holders; stPL_ToukiSagaku adds Zenki for the 980901 figure.
    ''' </summary>
    Private Structure stPL_IN
        Dim Service As stKingaku
        Dim ServiceGai As stKingaku
        Dim Tokubetu As stKingaku

    End Structure

    Private Structure stPL_OUT
        Dim Service As stKingaku
        Dim ServiceGai As stKingaku
        Dim Tokubetu As stKingaku

    End Structure

    Private Structure stPL_ToukiSagaku
        Dim Service As stKingaku
        Dim ServiceGai As stKingaku
        Dim Tokubetu As stKingaku
        Dim Zenki As stKingaku

    End Structure

    ''' <summary>
    ''' Builds and prints the CF report. Each account's months come from GetPrice, with the
    ''' operating month replaced by GetPrice_N. Selected codes then either store the month value
    ''' into the per-month holders or are recomputed from values stored earlier. This works only
    ''' when the account list puts each component ahead of the row derived from it: 980001 and
    ''' 980002 before 980000, the three differences before 980400, and 980400, 980401 and 990310
    ''' before 980402. For example, with 1000 on 980001 and 700 on 980002 in a month, 980000 prints
    ''' 300, and that 300 feeds 980400.
    ''' </summary>
    Private Sub comPrintSyusi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPrintSyusi.Click

        Dim Fld As stField

        Dim CF_TOUKI_SAGAKU(11) As stCF_ToukiSagaku
        Dim CF_IN(11) As stCF_IN
        Dim CF_OUT(11) As stCF_OUT
        Dim JigyouJohoZenki(11) As stKingaku
        Dim JigyouJohoTouki(11) As stKingaku
        Dim ShisetuJohoZenki(11) As stKingaku
        Dim ShisetuJohoTouki(11) As stKingaku

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        System.Windows.Forms.Cursor.Current = ModuleZaimuShare.MousePoint_1
        PrintTitle = "資金計算書"
        Dim i As Integer
        ' Explicitly zeroes every month holder, so a code absent from the list contributes 0 to
        ' any sum.
        For i = 0 To 11

            Call InitializeKingaku(CF_TOUKI_SAGAKU(i).Jigyou)
            Call InitializeKingaku(CF_TOUKI_SAGAKU(i).Shisetu)
            Call InitializeKingaku(CF_TOUKI_SAGAKU(i).Sonota)
            Call InitializeKingaku(CF_IN(i).Jigyou)
            Call InitializeKingaku(CF_IN(i).Shisetu)
            Call InitializeKingaku(CF_IN(i).Sonota)
            Call InitializeKingaku(CF_OUT(i).Jigyou)
            Call InitializeKingaku(CF_OUT(i).Shisetu)
            Call InitializeKingaku(CF_OUT(i).Sonota)

            Call InitializeKingaku(JigyouJohoZenki(i))
            Call InitializeKingaku(JigyouJohoTouki(i))
            Call InitializeKingaku(ShisetuJohoZenki(i))
            Call InitializeKingaku(ShisetuJohoTouki(i))
        Next i

        Try
            Dim kamokuCF As New ClassKamokuCF(BusinessType, ClassKamoku.KamokuListMode.Kijun)

            Call BildKingakuSQL(ClassKamoku.KamokuType.KamokuCF, kamokuCF.List)

            Dim ProgressIndex_L As Integer

            Call CreateFieldIndex(RS_L, RS_R)

            lblMsg.Visible = True
            ProgressBar1.Visible = True
            lblMsg.Text = PrintTitle & " 印刷データ作成中．．．"
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = FieldList.Count + (kamokuCF.Count * 2)
            ProgressBar1.Value = 0

            Call InitPrintKingakuFlag()

            For i = 0 To FieldList.Count - 1
                Fld = CType(FieldList(i), stField)
                If Fld.Month = OperateMonth Then
                    ProgressIndex_L = i
                    Exit For
                End If

                ProgressBar1.Value = ProgressBar1.Value + 1

            Next


            For Each kamoku As ClassKamoku.stKamoku In kamokuCF.List
                Dim Price(FieldList.Count - 1) As Decimal
                GetPrice(RS_L, RS_R, kamoku, Price)
                ' Overwrites the operating month's slot with the T_集計 totals.
                GetPrice_N(RS_N, kamoku, Price(ProgressIndex_L))

                For j As Integer = 0 To Price.Length - 1
                    ' Matches on the code as text, so the cases are string literals.
                    Select Case kamoku.KoteiCode.ToString
                        Case "980001"
                            CF_IN(j).Jigyou.Zandaka = Price(j)

                        Case "980002"
                            CF_OUT(j).Jigyou.Zandaka = Price(j)

                        Case "980000"
                            ' Derived rows replace the fetched value with that month's stored
                            ' inflow minus outflow.
                            Price(j) = CF_IN(j).Jigyou.Zandaka - CF_OUT(j).Jigyou.Zandaka
                            CF_TOUKI_SAGAKU(j).Jigyou.Zandaka = Price(j)


                        Case "980101"
                            CF_IN(j).Shisetu.Zandaka = Price(j)

                        Case "980102"
                            CF_OUT(j).Shisetu.Zandaka = Price(j)

                        Case "980100"
                            Price(j) = CF_IN(j).Shisetu.Zandaka - CF_OUT(j).Shisetu.Zandaka
                            CF_TOUKI_SAGAKU(j).Shisetu.Zandaka = Price(j)

                        Case "980201"
                            CF_IN(j).Sonota.Zandaka = Price(j)

                        Case "980202"
                            CF_OUT(j).Sonota.Zandaka = Price(j)

                        Case "980200"
                            Price(j) = CF_IN(j).Sonota.Zandaka - CF_OUT(j).Sonota.Zandaka
                            CF_TOUKI_SAGAKU(j).Sonota.Zandaka = Price(j)

                        Case "980400"
                            ' The sum of the three differences is also kept as JigyouJohoZenki for
                            ' 980402.
                            Price(j) = CF_TOUKI_SAGAKU(j).Jigyou.Zandaka + CF_TOUKI_SAGAKU(j).Shisetu.Zandaka + CF_TOUKI_SAGAKU(j).Sonota.Zandaka
                            JigyouJohoZenki(j).Zandaka = Price(j)

                        Case "980300"
                            JigyouJohoTouki(j).Zandaka = Price(j)

                        Case "980401"
                            ShisetuJohoZenki(j).Zandaka = Price(j)

                        Case "990310"
                            ShisetuJohoTouki(j).Zandaka = Price(j)

                        Case "980402"
                            ' This sum is printed only, not stored for later rows.
                            Price(j) = JigyouJohoZenki(j).Zandaka + ShisetuJohoZenki(j).Zandaka + ShisetuJohoTouki(j).Zandaka


                    End Select

                Next

                If kamoku.Kingaku Is Nothing Then
                    kamoku.Kingaku = New ArrayList
                End If

                kamoku.Kingaku.Add(Price)

                ProgressBar1.Value = ProgressBar1.Value + 1

            Next

            ProgressBar1.Value = ProgressBar1.Maximum

            Call XLSPrint(ClassKamoku.KamokuType.KamokuCF, kamokuCF.List)

        Finally
            System.Windows.Forms.Cursor.Current = ModuleZaimuShare.MousePoint_0
        End Try

        lblMsg.Visible = False
        ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds and prints the PL report in the same way as the CF handler, but with numeric case
    ''' labels and its own chain of derived rows. Components must precede their totals in the list:
    ''' 980501 and 980502 before 980500, and 980601 and 980602 before 980600. Likewise, 980500 and
    ''' 980600 come before 980700, 980801 and 980802 before 980800, and 980900 and 980901 before
    ''' 980903. Finally, 980903, 850000 to 880000 and 990300 come before 981000.
    ''' </summary>
    Private Sub comPrintJigyou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPrintJigyou.Click

        Dim ProgressIndex_L As Integer

        Dim Fld As stField

        Dim PL_TOUKI_SAGAKU(11) As stPL_ToukiSagaku
        Dim PL_IN(11) As stPL_IN
        Dim PL_OUT(11) As stPL_OUT
        Dim JigyouJohoZenki(11) As stKingaku
        Dim JigyouJohoTouki(11) As stKingaku
        Dim JigyouJohoMatu(11) As stKingaku
        Dim JigyouJohoRi(11) As stKingaku
        Dim ShisetuJohoMatu(11) As stKingaku
        Dim ShisetuJohoRi(11) As stKingaku
        Dim SonotaJohoRi(11) As stKingaku

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        System.Windows.Forms.Cursor.Current = ModuleZaimuShare.MousePoint_1
        PrintTitle = "事業計算書"


        Dim i As Integer
        For i = 0 To 11

            Call InitializeKingaku(PL_IN(i).Service)
            Call InitializeKingaku(PL_IN(i).ServiceGai)
            Call InitializeKingaku(PL_IN(i).Tokubetu)
            Call InitializeKingaku(PL_OUT(i).Service)
            Call InitializeKingaku(PL_OUT(i).ServiceGai)
            Call InitializeKingaku(PL_OUT(i).Tokubetu)
            Call InitializeKingaku(PL_TOUKI_SAGAKU(i).Service)
            Call InitializeKingaku(PL_TOUKI_SAGAKU(i).ServiceGai)
            Call InitializeKingaku(PL_TOUKI_SAGAKU(i).Tokubetu)
            Call InitializeKingaku(PL_TOUKI_SAGAKU(i).Zenki)

            Call InitializeKingaku(JigyouJohoTouki(i))
            Call InitializeKingaku(JigyouJohoZenki(i))
            Call InitializeKingaku(JigyouJohoMatu(i))
            Call InitializeKingaku(JigyouJohoRi(i))
            Call InitializeKingaku(ShisetuJohoMatu(i))
            Call InitializeKingaku(ShisetuJohoRi(i))
            Call InitializeKingaku(SonotaJohoRi(i))

        Next i

        Try
            Dim kamokuPL As New ClassKamokuPL(BusinessType, ClassKamoku.KamokuListMode.Kijun)

            Call BildKingakuSQL(ClassKamoku.KamokuType.KamokuPL, kamokuPL.List)

            Call CreateFieldIndex(RS_L, RS_R)

            lblMsg.Visible = True
            ProgressBar1.Visible = True
            lblMsg.Text = PrintTitle & " 印刷データ作成中．．．"
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = FieldList.Count + (kamokuPL.Count * 2)
            ProgressBar1.Value = 0

            Call InitPrintKingakuFlag()

            For i = 0 To FieldList.Count - 1
                Fld = CType(FieldList(i), stField)
                If Fld.Month = OperateMonth Then
                    ProgressIndex_L = i
                    Exit For
                End If

            Next

            For Each kamoku As ClassKamoku.stKamoku In kamokuPL.List

                Dim Price(FieldList.Count - 1) As Decimal
                GetPrice(RS_L, RS_R, kamoku, Price)

                ' As in the CF handler, the operating month comes from T_集計.
                GetPrice_N(RS_N, kamoku, Price(ProgressIndex_L))

                For j As Integer = 0 To Price.Length - 1
                    Select Case kamoku.KoteiCode
                        Case 980501
                            PL_IN(j).Service.Zandaka = Price(j)
                        Case 980502
                            PL_OUT(j).Service.Zandaka = Price(j)
                        Case 980500
                            Price(j) = PL_IN(j).Service.Zandaka - PL_OUT(j).Service.Zandaka
                            PL_TOUKI_SAGAKU(j).Service.Zandaka = Price(j)

                        Case 980601
                            PL_IN(j).ServiceGai.Zandaka = Price(j)
                        Case 980602
                            PL_OUT(j).ServiceGai.Zandaka = Price(j)
                        Case 980600
                            Price(j) = PL_IN(j).ServiceGai.Zandaka - PL_OUT(j).ServiceGai.Zandaka
                            PL_TOUKI_SAGAKU(j).ServiceGai.Zandaka = Price(j)

                        Case 980700
                            ' Printed only, not kept for other rows.
                            Price(j) = PL_TOUKI_SAGAKU(j).Service.Zandaka + PL_TOUKI_SAGAKU(j).ServiceGai.Zandaka

                        Case 980801
                            PL_IN(j).Tokubetu.Zandaka = Price(j)

                        Case 980802
                            PL_OUT(j).Tokubetu.Zandaka = Price(j)

                        Case 980800
                            Price(j) = PL_IN(j).Tokubetu.Zandaka - PL_OUT(j).Tokubetu.Zandaka
                            PL_TOUKI_SAGAKU(j).Tokubetu.Zandaka = Price(j)

                        Case 980901
                            PL_TOUKI_SAGAKU(j).Zenki.Zandaka = Price(j)

                        Case 980900
                            ' Kept in JigyouJohoZenki so 980903 can add the 980901 figure to it.
                            Price(j) = PL_TOUKI_SAGAKU(j).Service.Zandaka + PL_TOUKI_SAGAKU(j).ServiceGai.Zandaka + PL_TOUKI_SAGAKU(j).Tokubetu.Zandaka
                            JigyouJohoZenki(j).Zandaka = Price(j)

                        Case 980903
                            Price(j) = JigyouJohoZenki(j).Zandaka + PL_TOUKI_SAGAKU(j).Zenki.Zandaka
                            JigyouJohoTouki(j).Zandaka = Price(j)

                        Case 850000
                            JigyouJohoMatu(j).Zandaka = Price(j)

                        Case 860000
                            JigyouJohoRi(j).Zandaka = Price(j)

                        Case 870000
                            ShisetuJohoMatu(j).Zandaka = Price(j)

                        Case 880000
                            ShisetuJohoRi(j).Zandaka = Price(j)

                        Case 990300
                            SonotaJohoRi(j).Zandaka = Price(j)

                        Case 981000
                            ' For example, JigyouJohoTouki 100, 850000 at 50, 860000 at 20, 870000
                            ' at 10, 880000 at 5 and 990300 at 3 give 100 + 30 + 5 + 3 = 138.
                            Price(j) = JigyouJohoTouki(j).Zandaka + (JigyouJohoMatu(j).Zandaka - JigyouJohoRi(j).Zandaka) + _
                                       (ShisetuJohoMatu(j).Zandaka - ShisetuJohoRi(j).Zandaka) _
                                       + SonotaJohoRi(j).Zandaka

                    End Select

                Next

                If kamoku.Kingaku Is Nothing Then
                    kamoku.Kingaku = New ArrayList
                End If

                kamoku.Kingaku.Add(Price)

            Next

            Call XLSPrint(ClassKamoku.KamokuType.KamokuPL, kamokuPL.List)

        Finally
            System.Windows.Forms.Cursor.Current = ModuleZaimuShare.MousePoint_0
        End Try

        lblMsg.Visible = False
        ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = Cursors.Default


    End Sub

    ''' <summary>
    ''' ByRef lets the call zero the caller's array element in place; with ByVal, only a copy of the
    ''' structure would change.
    ''' </summary>
    Private Sub InitializeKingaku(ByRef Kingaku As stKingaku)

        Kingaku.Zandaka = 0

    End Sub

    ''' <summary>
    ''' Rebuilds FieldList by stepping one month at a time from ModuleZaimu.FirstDay while the date
    ''' stays before EndDate, stopping after 12 entries. For each month it looks separately in RS_L
    ''' and RS_R for a column named with the bare month number (month 4 finds "4") and keeps -1 when
    ''' that column is absent. With a start on day 1 of month 4 and an end on day 31 of month 3, the
    ''' loop yields months 4 to 12 then 1 to 3, giving 12 entries. An EndDate equal to FirstDay
    ''' gives an empty list.
    ''' </summary>
    Private Sub CreateFieldIndex(ByRef RS_L As ADODB.Recordset, ByRef RS_R As ADODB.Recordset)

        FieldList = New ArrayList

        Dim ForTargetDate As DateTime
        Dim ForEndDate As DateTime

        ForTargetDate = ModuleZaimu.FirstDay

        ForEndDate = EndDate
        ' An end earlier than the start is pushed one year forward, so the walk runs from the
        ' start month around to the end month.
        If ForEndDate < ForTargetDate Then
            ForEndDate = ForEndDate.AddYears(1)
        End If

        Dim I As Integer
        I = 0
        Do While ForTargetDate < ForEndDate

            ' Caps the list at 12, matching the twelve month columns of the report and of
            ' PrintKingaku.
            If I >= 12 Then Exit Do
            Dim Fld As stField

            Fld.Month = CStr(ForTargetDate.Month)

            Fld.Index_L = -1
            Fld.Index_R = -1
            For i1 As Integer = 0 To RS_L.Fields.Count - 1
                If RS_L.Fields(i1).Name = Fld.Month.ToString Then
                    Fld.Index_L = i1
                    Exit For
                End If
            Next

            For i1 As Integer = 0 To RS_R.Fields.Count - 1
                If RS_R.Fields(i1).Name = Fld.Month.ToString Then
                    Fld.Index_R = i1
                    Exit For
                End If
            Next
            ' Each entry is appended even when both indexes are -1, so positions stay aligned with
            ' the period's months.
            FieldList.Add(Fld)

            ForTargetDate = ForTargetDate.AddMonths(1)

            I = I + 1
        Loop

    End Sub

    ''' <summary>
    ''' Overload for the RS_Z crosstab, whose columns are named Year*100+Month. It walks months
    ''' exactly as the two-recordset version does but decodes numeric column names with Mod 100, so
    ''' Y*100+4 gives 4. Both indexes get the same column, the first match in field order, and
    ''' non-numeric names such as 固定コード are skipped.
    ''' </summary>
    Private Sub CreateFieldIndex(ByRef RS_Z As ADODB.Recordset)

        FieldList = New ArrayList

        Dim ForTargetDate As DateTime
        Dim ForEndDate As DateTime

        ForTargetDate = ModuleZaimu.FirstDay
        ForEndDate = EndDate
        If ForEndDate < ForTargetDate Then
            ForEndDate = ForEndDate.AddYears(1)
        End If


        Dim I As Integer
        I = 0
        Do While ForTargetDate < ForEndDate
            If I >= 12 Then Exit Do
            Dim Fld As stField

            Fld.Month = CStr(ForTargetDate.Month)

            Fld.Index_L = -1
            Fld.Index_R = -1

            For i1 As Integer = 0 To RS_Z.Fields.Count - 1
                If IsNumeric(RS_Z.Fields(i1).Name) = True Then
                    ' CInt(...) Mod 100 is a number and Fld.Month is text; Option Strict Off
                    ' compares them numerically.
                    If CInt(RS_Z.Fields(i1).Name) Mod 100 = Fld.Month.ToString Then
                        Fld.Index_L = i1
                        Exit For
                    End If
                End If

            Next

            For i1 As Integer = 0 To RS_Z.Fields.Count - 1
                If IsNumeric(RS_Z.Fields(i1).Name) = True Then
                    If CInt(RS_Z.Fields(i1).Name) Mod 100 = Fld.Month.ToString Then

                        Fld.Index_R = i1
                        Exit For
                    End If
                End If
            Next

            FieldList.Add(Fld)

            ForTargetDate = ForTargetDate.AddMonths(1)

            I = I + 1
        Loop

    End Sub

End Class
