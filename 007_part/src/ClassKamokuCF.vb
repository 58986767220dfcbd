' Builds the list of accounts for the monthly income-and-expenditure statement of one business
' category (事業区分), read from the M_科目 master table, and exposes it through a list, an index lookup
' and a forward read cursor. The constructor loads every account in use into a searchable lookup
' recordset, then runs a self-join that walks each root account down through up to seven levels of
' children. While walking the rows it inserts caption, income/expenditure and summary rows, some
' taken from the lookup recordset, around the accounts. After construction, callers read entries
' with GetKamoku, position the cursor through Index, or search with FindKamoku.
Option Strict Off
Option Explicit On

Public Class ClassKamokuCF
    ''' <summary>
    ''' stTitle pairs a section number with a caption; the Title array below is indexed by half of
    ''' an account's 月次収支_集計先 value, rounded down, to choose the caption printed when a section
    ''' starts.
    ''' </summary>
    Private Structure stTitle
        Public TitleNo As Integer
        Public TitleName As String

        Public Sub New(ByVal _titleNo As Integer, ByVal _titleName As String)

            TitleNo = _titleNo
            TitleName = _titleName

        End Sub
    End Structure
    '月次収支_集計先のタイトル
    Dim Title As stTitle() = New stTitle() {
        New stTitle(0, "＜事業活動による収支＞"),
        New stTitle(1, "＜施設整備等による収支＞"),
        New stTitle(2, "＜その他の活動による収支＞")
    }

    ''' <summary>
    ''' Holds ClassKamoku.stKamoku values in output order: real accounts plus the caption,
    ''' income/expenditure and summary rows the constructor inserts. Kingaku in each entry starts as
    ''' an empty ArrayList for callers to fill.
    ''' </summary>
    Private _kamokuList As New ArrayList
    ''' <summary>
    ''' Read position for the parameterless GetKamoku; it is reset to 0 after loading and advanced
    ''' by one on each successful read.
    ''' </summary>
    Private _currentPos As Integer = 0 '戻り位置

    ''' <summary>
    ''' KeiriKubun limits every query to one 事業区分. Mode decides which account levels produce
    ''' entries: Kijun keeps only accounts with a non-zero 基準科目, Input keeps only non-parent
    ''' accounts with a numeric 科目コード, and any other mode keeps all of them.
    ''' </summary>
    Public Sub New(ByVal KeiriKubun As Integer,
                   ByVal Mode As ClassKamoku.KamokuListMode)

        Dim RS As ADODB.Recordset
        Dim GenericRS As ADODB.Recordset
        Dim SQL As New System.Text.StringBuilder

        Dim i As Integer, j As Integer
        Dim Head As String
        Dim OutFlag As Boolean

        ' Last 固定コード emitted at each join level, with index 0 for M_科目 and 1 to 7 for M_科目_1 to
        ' M_科目_7. Starting at -1 makes the first row emit an entry at every level it has.
        Dim KoteiCode() As Integer = {-1, -1, -1, -1, -1, -1, -1, -1}
        ' stKamoku is a value type, so assigning Nothing clears every field, and later assignments
        ' such as kamoku1 = Temp store copies rather than shared references.
        Dim Temp As ClassKamoku.stKamoku = Nothing 'ワーク用
        ' kamoku1 holds the current section's head account, which is added to the list only when
        ' the next section starts or after the loop ends. kamoku2 is scratch space for the
        ' inserted caption and summary rows.
        Dim kamoku1 As ClassKamoku.stKamoku
        Dim kamoku2 As ClassKamoku.stKamoku

        ' The cursor stays as MousePoint_1 during loading, and the outer Finally restores
        ' MousePoint_0 even when loading fails.
        System.Windows.Forms.Cursor.Current = MousePoint_1
        Try
            Dim ZEI As String

            ' Picks which consumption-tax column to read. The column name is inserted into the
            ' join query and read back later through Head & ZEI, so both places always name the
            ' same column.
            Select Case SelectedTaxCode
                Case 1
                    ZEI = "本則消費税区分"
                Case 2
                    ZEI = "簡易消費税区分"
                Case Else
                    ZEI = "消費税区分"
            End Select


            'こっちも全レコード引き上げて置いた方が良いみたい    
            SQL = New System.Text.StringBuilder
            ' Loads every account in use for this 事業区分 as a flat recordset. It is used only to
            ' look up the summary rows by fixed code with ADOFindFirst.
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  固定コード,")
            SQL.AppendLine("  科目コード,")
            SQL.AppendLine("  科目名,")
            SQL.AppendLine("  印刷科目名,")
            SQL.AppendLine("  種別,")
            SQL.AppendLine("  処理区分,")
            SQL.AppendLine("  親レコード,")
            SQL.AppendLine("  基準科目")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  事業区分 = " & KeiriKubun.ToString)
            SQL.AppendLine("  AND 使用 = True")

            GenericRS = New ADODB.Recordset
            With GenericRS
                ' A client-side cursor is needed for the Optimize property below, which builds a
                ' local index on 固定コード to speed up the repeated lookups by that field.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                .Fields("固定コード").Properties("Optimize").Value = True
            End With

            Try
                SQL = New System.Text.StringBuilder
                ' Selects the same set of columns for the root alias M_科目 and for each child alias
                ' M_科目_1 to M_科目_7. Each level is later read by prefixing the column name with its
                ' alias, as in "M_科目_3.科目名".
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  M_科目.処理区分,")
                SQL.AppendLine("  M_科目.使用,")
                SQL.AppendLine("  M_科目.月次収支_集計先,")
                SQL.AppendLine("  M_科目.固定コード,")
                SQL.AppendLine("  M_科目.科目コード,")
                SQL.AppendLine("  M_科目.種別,")
                SQL.AppendLine("  M_科目.科目名,")
                SQL.AppendLine("  M_科目.印刷科目名,")
                SQL.AppendLine("  M_科目.処理区分,")
                SQL.AppendLine("  M_科目.親レコード,")
                SQL.AppendLine("  M_科目.集計先コード,")
                SQL.AppendLine("  M_科目.収支集計先コード,")
                SQL.AppendLine("  M_科目." & ZEI & ",")
                SQL.AppendLine("  M_科目.基準科目,")
                SQL.AppendLine("  M_科目.月次収支_集計先,")
                SQL.AppendLine("  M_科目_1.固定コード,")
                SQL.AppendLine("  M_科目_1.科目コード,")
                SQL.AppendLine("  M_科目_1.種別,")
                SQL.AppendLine("  M_科目_1.科目名,")
                SQL.AppendLine("  M_科目_1.印刷科目名,")
                SQL.AppendLine("  M_科目_1.処理区分,")
                SQL.AppendLine("  M_科目_1.親レコード,")
                SQL.AppendLine("  M_科目_1.集計先コード,")
                SQL.AppendLine("  M_科目_1.収支集計先コード,")
                SQL.AppendLine("  M_科目_1." & ZEI & ",")
                SQL.AppendLine("  M_科目_1.基準科目,")
                SQL.AppendLine("  M_科目_1.月次収支_集計先,")
                SQL.AppendLine("  M_科目_2.固定コード,")
                SQL.AppendLine("  M_科目_2.科目コード,")
                SQL.AppendLine("  M_科目_2.種別,")
                SQL.AppendLine("  M_科目_2.科目名,")
                SQL.AppendLine("  M_科目_2.印刷科目名,")
                SQL.AppendLine("  M_科目_2.処理区分,")
                SQL.AppendLine("  M_科目_2.親レコード,")
                SQL.AppendLine("  M_科目_2.集計先コード,")
                SQL.AppendLine("  M_科目_2.収支集計先コード,")
                SQL.AppendLine("  M_科目_2." & ZEI & ",")
                SQL.AppendLine("  M_科目_2.基準科目,")
                SQL.AppendLine("  M_科目_2.月次収支_集計先,")
                SQL.AppendLine("  M_科目_3.固定コード,")
                SQL.AppendLine("  M_科目_3.科目コード,")
                SQL.AppendLine("  M_科目_3.種別,")
                SQL.AppendLine("  M_科目_3.科目名,")
                SQL.AppendLine("  M_科目_3.印刷科目名,")
                SQL.AppendLine("  M_科目_3.処理区分,")
                SQL.AppendLine("  M_科目_3.親レコード,")
                SQL.AppendLine("  M_科目_3.集計先コード,")
                SQL.AppendLine("  M_科目_3.収支集計先コード,")
                SQL.AppendLine("  M_科目_3." & ZEI & ",")
                SQL.AppendLine("  M_科目_3.基準科目,")
                SQL.AppendLine("  M_科目_3.月次収支_集計先,")
                SQL.AppendLine("  M_科目_4.固定コード,")
                SQL.AppendLine("  M_科目_4.科目コード,")
                SQL.AppendLine("  M_科目_4.種別,")
                SQL.AppendLine("  M_科目_4.科目名,")
                SQL.AppendLine("  M_科目_4.印刷科目名,")
                SQL.AppendLine("  M_科目_4.処理区分,")
                SQL.AppendLine("  M_科目_4.親レコード,")
                SQL.AppendLine("  M_科目_4.集計先コード,")
                SQL.AppendLine("  M_科目_4.収支集計先コード,")
                SQL.AppendLine("  M_科目_4." & ZEI & ",")
                SQL.AppendLine("  M_科目_4.基準科目,")
                SQL.AppendLine("  M_科目_4.月次収支_集計先,")
                SQL.AppendLine("  M_科目_5.固定コード,")
                SQL.AppendLine("  M_科目_5.科目コード,")
                SQL.AppendLine("  M_科目_5.種別,")
                SQL.AppendLine("  M_科目_5.科目名,")
                SQL.AppendLine("  M_科目_5.印刷科目名,")
                SQL.AppendLine("  M_科目_5.処理区分,")
                SQL.AppendLine("  M_科目_5.親レコード,")
                SQL.AppendLine("  M_科目_5.集計先コード,")
                SQL.AppendLine("  M_科目_5.収支集計先コード,")
                SQL.AppendLine("  M_科目_5." & ZEI & ",")
                SQL.AppendLine("  M_科目_5.基準科目,")
                SQL.AppendLine("  M_科目_5.月次収支_集計先,")
                SQL.AppendLine("  M_科目_6.固定コード,")
                SQL.AppendLine("  M_科目_6.科目コード,")
                SQL.AppendLine("  M_科目_6.種別,")
                SQL.AppendLine("  M_科目_6.科目名,")
                SQL.AppendLine("  M_科目_6.印刷科目名,")
                SQL.AppendLine("  M_科目_6.処理区分,")
                SQL.AppendLine("  M_科目_6.親レコード,")
                SQL.AppendLine("  M_科目_6.集計先コード,")
                SQL.AppendLine("  M_科目_6.収支集計先コード,")
                SQL.AppendLine("  M_科目_6." & ZEI & ",")
                SQL.AppendLine("  M_科目_6.基準科目,")
                SQL.AppendLine("  M_科目_6.月次収支_集計先,")
                SQL.AppendLine("  M_科目_7.固定コード,")
                SQL.AppendLine("  M_科目_7.科目コード,")
                SQL.AppendLine("  M_科目_7.種別,")
                SQL.AppendLine("  M_科目_7.科目名,")
                SQL.AppendLine("  M_科目_7.印刷科目名,")
                SQL.AppendLine("  M_科目_7.処理区分,")
                SQL.AppendLine("  M_科目_7.親レコード,")
                SQL.AppendLine("  M_科目_7.集計先コード,")
                SQL.AppendLine("  M_科目_7.収支集計先コード,")
                SQL.AppendLine("  M_科目_7." & ZEI & ",")
                SQL.AppendLine("  M_科目_7.基準科目,")
                SQL.AppendLine("  M_科目_7.月次収支_集計先")
                SQL.AppendLine("FROM")
                ' Each join links a child to its parent where the child's 収支集計先コード equals the
                ' parent's 固定コード within the same 事業区分. The first join is INNER, so root accounts
                ' without any child produce no rows. The deeper joins are LEFT, so a shorter
                ' branch returns nulls at the levels below its end.
                SQL.AppendLine("  ((((((M_科目")
                SQL.AppendLine("  INNER JOIN M_科目 AS M_科目_1 ON (M_科目.固定コード = M_科目_1.収支集計先コード) AND (M_科目.事業区分 = M_科目_1.事業区分))")
                SQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_2 ON (M_科目_1.固定コード = M_科目_2.収支集計先コード) AND (M_科目_1.事業区分 = M_科目_2.事業区分))")
                SQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_3 ON (M_科目_2.固定コード = M_科目_3.収支集計先コード) AND (M_科目_2.事業区分 = M_科目_3.事業区分))")
                SQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_4 ON (M_科目_3.固定コード = M_科目_4.収支集計先コード) AND (M_科目_3.事業区分 = M_科目_4.事業区分))")
                SQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_5 ON (M_科目_4.固定コード = M_科目_5.収支集計先コード) AND (M_科目_4.事業区分 = M_科目_5.事業区分))")
                SQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_6 ON (M_科目_5.固定コード = M_科目_6.収支集計先コード) AND (M_科目_5.事業区分 = M_科目_6.事業区分))")
                SQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_7 ON (M_科目_6.固定コード = M_科目_7.収支集計先コード) AND (M_科目_6.事業区分 = M_科目_7.事業区分)")
                SQL.AppendLine("WHERE")
                ' The 使用 and 月次収支_集計先 > 0 conditions are applied to the root alias only.
                SQL.AppendLine("  M_科目.事業区分 = " & KeiriKubun.ToString)
                SQL.AppendLine("  AND M_科目.使用 = True")
                SQL.AppendLine("  AND M_科目.月次収支_集計先 > 0")
                SQL.AppendLine("ORDER BY")
                ' Sorting by the root's 月次収支_集計先 first groups the rows by section. Sorting next by
                ' 表示コード at each level lists siblings in display order, and a parent repeats on
                ' consecutive rows for as long as its children continue.
                SQL.AppendLine("  M_科目.月次収支_集計先,")
                SQL.AppendLine("  M_科目.表示コード,")
                SQL.AppendLine("  M_科目_1.表示コード,")
                SQL.AppendLine("  M_科目_2.表示コード,")
                SQL.AppendLine("  M_科目_3.表示コード,")
                SQL.AppendLine("  M_科目_4.表示コード,")
                SQL.AppendLine("  M_科目_5.表示コード,")
                SQL.AppendLine("  M_科目_6.表示コード,")
                SQL.AppendLine("  M_科目_7.表示コード")

                RS = New ADODB.Recordset
                With RS
                    ' A forward-only cursor is enough here because the rows are read once, in
                    ' query order.
                    .Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                    Try
                        Try

                            ' Each result row is one path from a root account down through its
                            ' descendants. The inner loop visits the levels from 0 to 7 and adds
                            ' an entry for each level whose account has not been emitted yet.
                            While (.EOF = False)

                                'どのレベルの科目名が引き抜けるか
                                '固定コードに値が存在していればNull(=値が's存在しない)以外はその科目が存在するという意味
                                For i = LBound(KoteiCode) To UBound(KoteiCode)
                                    Temp = Nothing
                                    ' Head stays empty when this level's account matches the one
                                    ' already emitted, so a parent repeated across rows is listed
                                    ' once.
                                    Head = "" '科目レベルの区分
                                    Select Case i
                                        Case 0
                                            ' A null 固定コード means the path has no account at this
                                            ' level, and the deeper levels are null as well, so
                                            ' the level loop ends here.
                                            If IsDBNull(.Fields("M_科目.固定コード").Value) = True Then
                                                Exit For
                                            End If
                                            ' Each level compares only with its own entry in
                                            ' KoteiCode. For example, a row where level 1 changes
                                            ' from 1100 to 1200 sets Head to "M_科目_1." and records
                                            ' 1200.
                                            If CInt(.Fields("M_科目.固定コード").Value) <> KoteiCode(i) Then
                                                Head = "M_科目."
                                                KoteiCode(i) = .Fields("M_科目.固定コード").Value
                                            End If
                                        Case 1
                                            If IsDBNull(.Fields("M_科目_1.固定コード").Value) = True Then
                                                Exit For
                                            End If
                                            If CInt(.Fields("M_科目_1.固定コード").Value) <> KoteiCode(i) Then
                                                Head = "M_科目_1."
                                                KoteiCode(i) = .Fields("M_科目_1.固定コード").Value
                                            End If
                                        Case 2
                                            If IsDBNull(.Fields("M_科目_2.固定コード").Value) = True Then
                                                Exit For
                                            End If
                                            If CInt(.Fields("M_科目_2.固定コード").Value) <> KoteiCode(i) Then
                                                Head = "M_科目_2."
                                                KoteiCode(i) = .Fields("M_科目_2.固定コード").Value
                                            End If
                                        Case 3
                                            If IsDBNull(.Fields("M_科目_3.固定コード").Value) = True Then
                                                Exit For
                                            End If
                                            If CInt(.Fields("M_科目_3.固定コード").Value) <> KoteiCode(i) Then
                                                Head = "M_科目_3."
                                                KoteiCode(i) = .Fields("M_科目_3.固定コード").Value
                                            End If
                                        Case 4
                                            If IsDBNull(.Fields("M_科目_4.固定コード").Value) = True Then
                                                Exit For
                                            End If
                                            If CInt(.Fields("M_科目_4.固定コード").Value) <> KoteiCode(i) Then
                                                Head = "M_科目_4."
                                                KoteiCode(i) = .Fields("M_科目_4.固定コード").Value
                                            End If
                                        Case 5
                                            If IsDBNull(.Fields("M_科目_5.固定コード").Value) = True Then
                                                Exit For
                                            End If
                                            If CInt(.Fields("M_科目_5.固定コード").Value) <> KoteiCode(i) Then
                                                Head = "M_科目_5."
                                                KoteiCode(i) = .Fields("M_科目_5.固定コード").Value
                                            End If
                                        Case 6
                                            If IsDBNull(.Fields("M_科目_6.固定コード").Value) = True Then
                                                Exit For
                                            End If
                                            If CInt(.Fields("M_科目_6.固定コード").Value) <> KoteiCode(i) Then
                                                Head = "M_科目_6."
                                                KoteiCode(i) = .Fields("M_科目_6.固定コード").Value
                                            End If
                                        Case 7
                                            If IsDBNull(.Fields("M_科目_7.固定コード").Value) = True Then
                                                Exit For
                                            End If
                                            If CInt(.Fields("M_科目_7.固定コード").Value) <> KoteiCode(i) Then
                                                Head = "M_科目_7."
                                                KoteiCode(i) = .Fields("M_科目_7.固定コード").Value
                                            End If
                                    End Select

                                    If Head <> "" Then
                                        ' OutFlag decides, according to Mode, whether the account
                                        ' found at this level is added to the list at all.
                                        OutFlag = False
                                        '科目名を書き込むレベルに科目名が存在していればOutFlag = True
                                        Select Case Mode
                                            Case ClassKamoku.KamokuListMode.Kijun
                                                ' A null 基準科目 counts as 0, so in Kijun mode that
                                                ' account is skipped.
                                                If If(IsDBNull(.Fields(Head & "基準科目").Value) = True, 0, CInt(.Fields(Head & "基準科目").Value)) <> 0 Then OutFlag = True
                                            ' The CBool and IsNumeric checks run on the raw field
                                            ' values, so a non-numeric code such as an alphabetic
                                            ' one leaves OutFlag False.
                                            Case ClassKamoku.KamokuListMode.Input
                                                '親レコードでないのは集計科目以外の科目部分.科目コードが数字ならそこは科目なので対象.
                                                If Not CBool(.Fields(Head & "親レコード").Value) AndAlso IsNumeric(.Fields(Head & "科目コード").Value) Then OutFlag = True
                                            Case Else
                                                OutFlag = True
                                        End Select


                                        If OutFlag = True Then
                                            ' Numeric columns that are null become 0, and text
                                            ' columns are converted with ToString.
                                            Temp.KoteiCode = If(IsDBNull(.Fields(Head & "固定コード").Value) = True, 0, CInt(.Fields(Head & "固定コード").Value))

                                            Temp.KamokuCode = If(IsDBNull(.Fields(Head & "科目コード").Value) = True, 0, CInt(.Fields(Head & "科目コード").Value))
                                            Temp.Syubetu = If(IsDBNull(.Fields(Head & "種別").Value) = True, 0, CInt(.Fields(Head & "種別").Value))
                                            Temp.KamokuName = .Fields(Head & "科目名").Value.ToString
                                            Temp.PrintKamokuName = .Fields(Head & "印刷科目名").Value.ToString


                                            Temp.SyoriKubun = If(IsDBNull(.Fields(Head & "処理区分").Value) = True, 0, CInt(.Fields(Head & "処理区分").Value))
                                            ' Any non-zero 親レコード value is treated as True.
                                            Temp.ParentRecord = If(CInt(.Fields(Head & "親レコード").Value) <> 0, True, False)

                                            Temp.BS_SyukeiCode = If(IsDBNull(.Fields(Head & "集計先コード").Value) = True, 0, CInt(.Fields(Head & "集計先コード").Value))
                                            Temp.CFPL_SyukeiCode = If(IsDBNull(.Fields(Head & "収支集計先コード").Value) = True, 0, CInt(.Fields(Head & "収支集計先コード").Value))
                                            ' Reads whichever tax column ZEI selected earlier,
                                            ' with the same alias prefix.
                                            Temp.ZeiKubun = If(IsDBNull(.Fields(Head & ZEI).Value) = True, 0, CInt(.Fields(Head & ZEI).Value))
                                            Temp.KijunKamoku = If(IsDBNull(.Fields(Head & "基準科目").Value) = True, 0, CInt(.Fields(Head & "基準科目").Value))
                                            ' Votes holds this level's own 月次収支_集計先 value, not the
                                            ' root's, so only the level whose value is from 1 to 6
                                            ' triggers the section handling below.
                                            Temp.Votes = If(IsDBNull(.Fields(Head & "月次収支_集計先").Value) = True, 0, CInt(.Fields(Head & "月次収支_集計先").Value))

                                            ' These six fixed codes always get PrintFlag True.
                                            ' Every other account read from the join gets False.
                                            If Temp.KoteiCode = 980001 OrElse Temp.KoteiCode = 980002 OrElse
                                               Temp.KoteiCode = 980101 OrElse Temp.KoteiCode = 980102 OrElse
                                               Temp.KoteiCode = 980201 OrElse Temp.KoteiCode = 980202 Then
                                                Temp.PrintFlag = True
                                            Else
                                                Temp.PrintFlag = False
                                            End If

                                            ' Every entry gets its own empty Kingaku list, so
                                            ' amounts added later to one entry are not shared with
                                            ' another.
                                            Temp.Kingaku = New ArrayList


                                            ' Odd values (1, 3, 5) open a section with a caption
                                            ' and an "（収入）" row, and even values (2, 4, 6) open
                                            ' the "（支出）" half of that section. Any other value is
                                            ' added directly, in query order.
                                            Select Case Temp.Votes
                                                Case 1, 3, 5
                                                    ' Int(Votes / 2) maps 1, 3 and 5 to the Title
                                                    ' indexes 0, 1 and 2. For example, Votes 3 gives
                                                    ' 1.5, rounded down to 1, which selects
                                                    ' "＜施設整備等による収支＞".
                                                    j = CInt(Int(Temp.Votes / 2))
                                                    ' If j were outside the Title array, Continue For
                                                    ' would skip this account and move on to the next
                                                    ' level of the same row.
                                                    If j > Title.Length - 1 Then
                                                        '集計先コードがこの中に含まれる科目名称のリストにない場合、次の科目を調べる
                                                        Continue For
                                                    End If

                                                    '科目設定前なら、Arrayに追加
                                                    If kamoku1.Votes <> 0 Then
                                                        ' The previous head account is written only now, so
                                                        ' it appears after all the accounts that came under
                                                        ' it, and before the new section's caption.
                                                        _kamokuList.Add(kamoku1)
                                                    End If
                                                    ' The new head account is held back in kamoku1. A
                                                    ' Votes of 0 there means no head account is pending.
                                                    kamoku1 = Temp
                                                    kamoku2 = Nothing

                                                    ' Before sections 3 and 5 the list gets a summary
                                                    ' row looked up by fixed code. It is marked Votes 99
                                                    ' and printed, and it is added only if ADOFindFirst
                                                    ' leaves the lookup recordset on a match, that is,
                                                    ' when EOF is False.
                                                    If Temp.Votes = 3 Then
                                                        ADOFindFirst(GenericRS, "固定コード = " & 980000)
                                                        If GenericRS.EOF = False Then
                                                            SetOutKamoku(kamoku2, GenericRS)
                                                            kamoku2.Votes = 99
                                                            kamoku2.Kingaku = New ArrayList
                                                            kamoku2.PrintFlag = True
                                                            _kamokuList.Add(kamoku2)
                                                        End If
                                                    ElseIf Temp.Votes = 5 Then
                                                        ADOFindFirst(GenericRS, "固定コード = " & 980100)
                                                        If GenericRS.EOF = False Then
                                                            SetOutKamoku(kamoku2, GenericRS)
                                                            kamoku2.Votes = 99
                                                            kamoku2.Kingaku = New ArrayList
                                                            kamoku2.PrintFlag = True
                                                            _kamokuList.Add(kamoku2)
                                                        End If
                                                    End If

                                                    ' The caption row uses KoteiCode -1 and Votes 0.
                                                    ' Because it is a value-type copy, reusing kamoku2
                                                    ' for the next row does not change the entry already
                                                    ' added.
                                                    kamoku2.KoteiCode = -1
                                                    kamoku2.PrintFlag = True
                                                    kamoku2.KamokuName = Title(j).TitleName
                                                    kamoku2.PrintKamokuName = Title(j).TitleName
                                                    kamoku2.Votes = 0
                                                    kamoku2.Kingaku = New ArrayList
                                                    _kamokuList.Add(kamoku2)

                                                    ' The "（収入）" row uses KoteiCode -2. The "（支出）" row
                                                    ' in the even-number branch uses -2 as well, so
                                                    ' FindKamoku(-2) returns whichever of these comes
                                                    ' first in the list.
                                                    kamoku2.KoteiCode = -2
                                                    kamoku2.PrintFlag = True
                                                    kamoku2.KamokuName = "（収入）"
                                                    kamoku2.PrintKamokuName = "（収入）"
                                                    kamoku2.Votes = 0
                                                    kamoku2.Kingaku = New ArrayList
                                                    _kamokuList.Add(kamoku2)
                                                ' An even value closes the income half: it writes
                                                ' the pending head account and opens the expenditure
                                                ' half without a new caption.
                                                Case 2, 4, 6
                                                    '科目設定前なら、Arrayに追加
                                                    If kamoku1.Votes <> 0 Then
                                                        _kamokuList.Add(kamoku1)
                                                    End If
                                                    kamoku1 = Temp

                                                    kamoku2 = Nothing

                                                    kamoku2.KoteiCode = -2
                                                    kamoku2.PrintFlag = True
                                                    kamoku2.KamokuName = "（支出）"
                                                    kamoku2.PrintKamokuName = "（支出）"
                                                    kamoku2.Votes = 0
                                                    kamoku2.Kingaku = New ArrayList
                                                    _kamokuList.Add(kamoku2)

                                                Case Else
                                                    ' Accounts whose Votes is not from 1 to 6 go
                                                    ' straight into the list at their place in query
                                                    ' order.
                                                    _kamokuList.Add(Temp)
                                            End Select
                                        End If
                                    End If
                                Next i

                                ' The cursor moves to the next row only after all eight levels of
                                ' the current row are processed.
                                .MoveNext()

                            End While

                            'Kamokuを全て掃き出し制度がないならば残りをキチンと掃き出す
                            If kamoku1.Votes <> 0 Then
                                _kamokuList.Add(kamoku1)
                            End If

                        Catch ex As Exception
                            ' The error is rethrown after the Finally below closes the join
                            ' recordset, so the outer Finally blocks still close the lookup
                            ' recordset and restore the cursor.
                            Throw
                        End Try

                        ' The read cursor starts at the first entry once the list is built.
                        _currentPos = 0
                    Finally
                        .Close()
                    End Try

                End With

                ' One structure is reused for the four closing rows. Each Add stores a copy, but
                ' fields not assigned again carry over from the previous block.
                Dim ZeroKoteiCode As New ClassKamoku.stKamoku
                '経常増減差額までの合計を出す
                Try
                    ' The closing rows are added in a fixed order of fixed codes: 980200, 980400,
                    ' 980401 and 980402. Any code that is not found is skipped.
                    ADOFindFirst(GenericRS, "固定コード = " & 980200)
                    If GenericRS.EOF = False Then
                        SetOutKamoku(ZeroKoteiCode, GenericRS)
                        ZeroKoteiCode.Votes = 99
                        ZeroKoteiCode.PrintFlag = True
                        ZeroKoteiCode.Kingaku = New ArrayList
                        _kamokuList.Add(ZeroKoteiCode)
                    End If

                    '積立資産取崩額までの合計を出す
                    ADOFindFirst(GenericRS, "固定コード = " & 980400)
                    If GenericRS.EOF = False Then
                        ' PrintFlag is not set in this block, so it keeps the value left by the
                        ' 980200 block: True if that row was found, otherwise the structure's
                        ' default, False.
                        SetOutKamoku(ZeroKoteiCode, GenericRS)
                        ZeroKoteiCode.Votes = 99
                        ZeroKoteiCode.Kingaku = New ArrayList
                        _kamokuList.Add(ZeroKoteiCode)
                    End If

                    '科目設定
                    ADOFindFirst(GenericRS, "固定コード = " & 980401)
                    If GenericRS.EOF = False Then
                        SetOutKamoku(ZeroKoteiCode, GenericRS)
                        ' This row gets Votes 0, unlike the other closing rows, which get 99.
                        ZeroKoteiCode.Votes = 0
                        ZeroKoteiCode.PrintFlag = True
                        ZeroKoteiCode.Kingaku = New ArrayList
                        _kamokuList.Add(ZeroKoteiCode)
                    End If

                    '固定比等で使用される為プログラム内部処理であり帳票には出さない
                    '次年度繰越支払資金額までの合計を出す
                    ADOFindFirst(GenericRS, "固定コード = " & 980402)
                    If GenericRS.EOF = False Then
                        SetOutKamoku(ZeroKoteiCode, GenericRS)
                        ZeroKoteiCode.Votes = 99
                        ZeroKoteiCode.PrintFlag = True
                        ZeroKoteiCode.Kingaku = New ArrayList
                        _kamokuList.Add(ZeroKoteiCode)
                    End If
                Catch ex As Exception
                    ' An error while adding the closing rows is only written to the console. The
                    ' list keeps every entry added before the error, and construction continues.
                    Console.Write(ex.Message)
                End Try
            Finally
                ' The lookup recordset is closed here whether or not loading succeeded.
                GenericRS.Close()
            End Try
        Finally
            System.Windows.Forms.Cursor.Current = MousePoint_0
        End Try

    End Sub

    ''' <summary>
    ''' Copies the master fields of the lookup recordset's current row into kamoku. It does not set
    ''' the tax, aggregation, Votes, PrintFlag or Kingaku fields, so callers set Votes, PrintFlag
    ''' and Kingaku themselves.
    ''' </summary>
    Private Sub SetOutKamoku(ByRef kamoku As ClassKamoku.stKamoku, ByRef RS As ADODB.Recordset)

        kamoku.KoteiCode = RS.Fields("固定コード").Value
        kamoku.KamokuCode = If(IsDBNull(RS.Fields("科目コード").Value) = True, 0, CInt(RS.Fields("科目コード").Value))

        kamoku.KamokuName = RS.Fields("科目名").Value.ToString
        kamoku.PrintKamokuName = RS.Fields("印刷科目名").Value.ToString
        kamoku.Syubetu = If(IsDBNull(RS.Fields("種別").Value) = True, 0, CInt(RS.Fields("種別").Value))
        kamoku.SyoriKubun = If(IsDBNull(RS.Fields("処理区分").Value) = True, 0, CInt(RS.Fields("処理区分").Value))
        ' A null 親レコード becomes False, and any other value is converted with CBool.
        kamoku.ParentRecord = If(IsDBNull(RS.Fields("親レコード").Value) = False AndAlso CBool(RS.Fields("親レコード").Value), True, False)
        kamoku.KijunKamoku = If(IsDBNull(RS.Fields("基準科目").Value) = True, 0, CInt(RS.Fields("基準科目").Value))

    End Sub


    ''' <summary>
    ''' Returns the list object itself, so changes made through it change this instance's data.
    ''' Setting a new list does not reset the read cursor.
    ''' </summary>
    Public Property List() As ArrayList
        Get
            Return _kamokuList
        End Get
        Set(ByVal Value As ArrayList)
            _kamokuList = Value
        End Set
    End Property

    ''' <summary>
    ''' Searches in order from the start and returns the first entry whose KoteiCode matches. If
    ''' there is no match, it returns an empty structure with every field at its default.
    ''' </summary>
    Public Function FindKamoku(ByVal KoteiCode As Integer) As ClassKamoku.stKamoku
        Dim kamoku As New ClassKamoku.stKamoku
        For i As Integer = 0 To _kamokuList.Count - 1
            ' The list holds untyped items, so reading KoteiCode here is late-bound, which Option
            ' Strict Off allows.
            If KoteiCode = _kamokuList(i).KoteiCode Then
                kamoku = CType(_kamokuList(i), ClassKamoku.stKamoku)
                Exit For
            End If
        Next
        Return kamoku
    End Function

    ''' <summary>
    ''' Returns the entry at the cursor and then advances the cursor. For example, with Count 3 and
    ''' the cursor at 3, reading the item fails, the error is swallowed, and an empty structure is
    ''' returned without moving the cursor.
    ''' </summary>
    Public ReadOnly Property GetKamoku() As ClassKamoku.stKamoku
        Get
            Dim kamoku As New ClassKamoku.stKamoku
            Try
                kamoku = CType(_kamokuList.Item(_currentPos), ClassKamoku.stKamoku)
                ' The cursor moves only after a successful read, so reading past the end keeps
                ' returning empty structures.
                _currentPos += 1
            Catch
            End Try
            Return kamoku
        End Get
    End Property

    ''' <summary>
    ''' Reads by position without touching the cursor. An index out of range returns an empty
    ''' structure instead of raising an error.
    ''' </summary>
    Public ReadOnly Property GetKamoku(ByVal Index As Integer) As ClassKamoku.stKamoku
        Get
            Dim kamoku As New ClassKamoku.stKamoku
            Try
                kamoku = CType(_kamokuList.Item(Index), ClassKamoku.stKamoku)
            Catch
            End Try
            Return kamoku
        End Get
    End Property

    ''' <summary>
    ''' Counts every entry, including the inserted caption, income/expenditure and summary rows.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = _kamokuList.Count
        End Get
    End Property

    ''' <summary>
    ''' Exposes the read cursor. Setting it is not checked against Count; an out-of-range value only
    ''' makes the parameterless GetKamoku return empty structures.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Index = _currentPos
        End Get
        Set(ByVal Value As Integer)
            _currentPos = Value
        End Set
    End Property

End Class
