' Adds one journal row's debit or credit total to a running total, kept per tax category in a
' second recordset. SetTaxField reads three fields from RS for the chosen side: the processing
' code, the amount total and the tax category code. It turns the processing code into a sign and
' adds the signed amount to the RS_T column that the category code selects. RS_T carries state
' across calls: each call reads the column's current value and writes back the sum. Both
' recordsets must already be on the intended rows, since no move or Update is issued here.
Partial Module ModuleReCalculation
    ''' <summary>
    ''' Kasikari equal to 1 selects the debit side, and any other value, 0 included, selects the
    ''' credit side. RS supplies the row being tallied and RS_T the row whose fields are
    ''' overwritten. None of the ByRef arguments is reassigned.
    ''' </summary>
    Public Sub SetTaxField(ByRef Kasikari As Integer, ByRef RS_T As ADODB.Recordset, ByRef RS As ADODB.Recordset)
        '-----------------------------------------------------------
        '貸借の税区分を集計する
        '-----------------------------------------------------------
        Dim SW_Str As String
        ' The sign multiplier comes from the processing code field and is applied to the amount
        ' total. SW_Str holds the side prefix, which is joined to each field suffix so the same
        ' three lookups serve both sides.
        Dim SW As Integer
        ' Starts as this row's signed amount, then becomes the new running total written into
        ' RS_T.
        Dim KijyunProduct As Long = 0
        If Kasikari = 1 Then
            SW_Str = "借方"
            ' A non-numeric or DBNull processing code falls back to -1. The Object returned by If
            ' is narrowed to Integer on assignment, so a numeric string such as "1" is accepted.
            SW = If(IsNumeric(RS.Fields(SW_Str & "処理区分").Value), RS.Fields(SW_Str & "処理区分").Value, -1)
        Else
            SW_Str = "貸方"
            ' The credit side negates the code, so a credit and a debit with the same code move
            ' the totals in opposite directions. A missing credit code therefore yields +1.
            SW = -1 * If(IsNumeric(RS.Fields(SW_Str & "処理区分").Value), RS.Fields(SW_Str & "処理区分").Value, -1)
        End If
        ' For example, a debit with processing code 1 and amount total 5000 gives 5000, and the
        ' same values on the credit side give -5000. A DBNull total contributes 0, and CLng rounds
        ' any fractional amount to a whole number.
        KijyunProduct = SW * If(IsDBNull(RS.Fields(SW_Str & "金額の合計").Value), 0, CLng(RS.Fields(SW_Str & "金額の合計").Value))
        ' A non-numeric or DBNull tax category code skips the whole tally and leaves RS_T
        ' untouched, though the signed amount has already been computed.
        If IsNumeric(RS.Fields(SW_Str & "税区分").Value) Then
            ' Each branch reads one RS_T column, with DBNull counted as 0, adds the signed amount
            ' and writes the sum back. Codes not listed here, such as 4 or 12, match no branch,
            ' and nothing is recorded. For example, a debit of 5000 with code 11 and 課税売上_11
            ' holding 2000 leaves 7000, and as a credit it leaves -3000.
            Select Case RS.Fields(SW_Str & "税区分").Value
                Case 0
                    KijyunProduct += If(IsDBNull(RS_T.Fields("未使用_00").Value), 0, CLng(RS_T.Fields("未使用_00").Value))
                    ' Assigning KijyunProduct back, instead of adding to the field in place, keeps
                    ' the local and the column equal after the branch. The same read, add and
                    ' write pattern repeats in every branch.
                    RS_T.Fields("未使用_00").Value = KijyunProduct
                Case 1
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税支出に係る特定収入_01").Value), 0, CLng(RS_T.Fields("課税支出に係る特定収入_01").Value))
                    RS_T.Fields("課税支出に係る特定収入_01").Value = KijyunProduct
                Case 2
                    KijyunProduct += If(IsDBNull(RS_T.Fields("使金不特定の特定収入_02").Value), 0, CLng(RS_T.Fields("使金不特定の特定収入_02").Value))
                    RS_T.Fields("使金不特定の特定収入_02").Value = KijyunProduct
                Case 3
                    KijyunProduct += If(IsDBNull(RS_T.Fields("特定収入以外の収入_03").Value), 0, CLng(RS_T.Fields("特定収入以外の収入_03").Value))
                    RS_T.Fields("特定収入以外の収入_03").Value = KijyunProduct
                Case 11
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税売上_11").Value), 0, CLng(RS_T.Fields("課税売上_11").Value))
                    RS_T.Fields("課税売上_11").Value = KijyunProduct
                Case 31
                    KijyunProduct += If(IsDBNull(RS_T.Fields("非課税売上_31").Value), 0, CLng(RS_T.Fields("非課税売上_31").Value))
                    RS_T.Fields("非課税売上_31").Value = KijyunProduct
                Case 51
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税売上に係る課税仕入_51").Value), 0, CLng(RS_T.Fields("課税売上に係る課税仕入_51").Value))
                    RS_T.Fields("課税売上に係る課税仕入_51").Value = KijyunProduct
                Case 61
                    KijyunProduct += If(IsDBNull(RS_T.Fields("非課税売上に係る課税仕入_61").Value), 0, CLng(RS_T.Fields("非課税売上に係る課税仕入_61").Value))
                    RS_T.Fields("非課税売上に係る課税仕入_61").Value = KijyunProduct
                Case 71
                    KijyunProduct += If(IsDBNull(RS_T.Fields("共通課税仕入_71").Value), 0, CLng(RS_T.Fields("共通課税仕入_71").Value))
                    RS_T.Fields("共通課税仕入_71").Value = KijyunProduct
                Case 81
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税支出外_81").Value), 0, CLng(RS_T.Fields("課税支出外_81").Value))
                    RS_T.Fields("課税支出外_81").Value = KijyunProduct
                Case 90
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税区分が未確定取引_90").Value), 0, CLng(RS_T.Fields("課税区分が未確定取引_90").Value))
                    RS_T.Fields("課税区分が未確定取引_90").Value = KijyunProduct
                ' Codes 91, 99, 98 and 97 each have a column of their own, even though they share
                ' the 内部取引 prefix. Listing 99 before 98 changes nothing, because every case value
                ' is distinct.
                Case 91
                    KijyunProduct += If(IsDBNull(RS_T.Fields("内部取引_91").Value), 0, CLng(RS_T.Fields("内部取引_91").Value))
                    RS_T.Fields("内部取引_91").Value = KijyunProduct
                Case 99
                    KijyunProduct += If(IsDBNull(RS_T.Fields("内部取引_99").Value), 0, CLng(RS_T.Fields("内部取引_99").Value))
                    RS_T.Fields("内部取引_99").Value = KijyunProduct
                Case 98
                    KijyunProduct += If(IsDBNull(RS_T.Fields("内部取引_98").Value), 0, CLng(RS_T.Fields("内部取引_98").Value))
                    RS_T.Fields("内部取引_98").Value = KijyunProduct
                Case 97
                    KijyunProduct += If(IsDBNull(RS_T.Fields("内部取引_97").Value), 0, CLng(RS_T.Fields("内部取引_97").Value))
                    RS_T.Fields("内部取引_97").Value = KijyunProduct
                ' Codes 111 to 116 each map to a column suffixed with the same number.
                Case 111
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_111").Value), 0, CLng(RS_T.Fields("課税収入_111").Value))
                    RS_T.Fields("課税収入_111").Value = KijyunProduct
                Case 112
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_112").Value), 0, CLng(RS_T.Fields("課税収入_112").Value))
                    RS_T.Fields("課税収入_112").Value = KijyunProduct
                Case 113
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_113").Value), 0, CLng(RS_T.Fields("課税収入_113").Value))
                    RS_T.Fields("課税収入_113").Value = KijyunProduct
                Case 114
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_114").Value), 0, CLng(RS_T.Fields("課税収入_114").Value))
                    RS_T.Fields("課税収入_114").Value = KijyunProduct
                Case 115
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_115").Value), 0, CLng(RS_T.Fields("課税収入_115").Value))
                    RS_T.Fields("課税収入_115").Value = KijyunProduct
                Case 116
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_116").Value), 0, CLng(RS_T.Fields("課税収入_116").Value))
                    RS_T.Fields("課税収入_116").Value = KijyunProduct
                ' Code 5 sits after the 11x codes, but as in every branch here, matching is by
                ' value and not by position.
                Case 5
                    KijyunProduct += If(IsDBNull(RS_T.Fields("不課税_05").Value), 0, CLng(RS_T.Fields("不課税_05").Value))
                    RS_T.Fields("不課税_05").Value = KijyunProduct
                   '課税収入
                Case 1101 '[内]不特10%
                    ' The four-digit codes 1101 to 1163 come in groups of three under each heading
                    ' comment. Each code still keeps its own column named with that code, so codes
                    ' sharing a label are never merged into one total.
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1101").Value), 0, CLng(RS_T.Fields("課税収入_1101").Value))
                    RS_T.Fields("課税収入_1101").Value = KijyunProduct
                Case 1102 '[内]不特10%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1102").Value), 0, CLng(RS_T.Fields("課税収入_1102").Value))
                    RS_T.Fields("課税収入_1102").Value = KijyunProduct
                Case 1103 '[内]不特10%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1103").Value), 0, CLng(RS_T.Fields("課税収入_1103").Value))
                    RS_T.Fields("課税収入_1103").Value = KijyunProduct
                Case 1111 '[内]軽%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1111").Value), 0, CLng(RS_T.Fields("課税収入_1111").Value))
                    RS_T.Fields("課税収入_1111").Value = KijyunProduct
                Case 1112 '[内]軽%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1112").Value), 0, CLng(RS_T.Fields("課税収入_1112").Value))
                    RS_T.Fields("課税収入_1112").Value = KijyunProduct
                Case 1113 '[内]軽%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1113").Value), 0, CLng(RS_T.Fields("課税収入_1113").Value))
                    RS_T.Fields("課税収入_1113").Value = KijyunProduct
                Case 1121 '[内]80%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1121").Value), 0, CLng(RS_T.Fields("課税収入_1121").Value))
                    RS_T.Fields("課税収入_1121").Value = KijyunProduct
                Case 1122 '[内]80%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1122").Value), 0, CLng(RS_T.Fields("課税収入_1122").Value))
                    RS_T.Fields("課税収入_1122").Value = KijyunProduct
                Case 1123 '[内]80%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1123").Value), 0, CLng(RS_T.Fields("課税収入_1123").Value))
                    RS_T.Fields("課税収入_1123").Value = KijyunProduct
                Case 1131 '[内]4%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1131").Value), 0, CLng(RS_T.Fields("課税収入_1131").Value))
                    RS_T.Fields("課税収入_1131").Value = KijyunProduct
                Case 1132 '[内]4%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1132").Value), 0, CLng(RS_T.Fields("課税収入_1132").Value))
                    RS_T.Fields("課税収入_1132").Value = KijyunProduct
                Case 1133 '[内]4%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1133").Value), 0, CLng(RS_T.Fields("課税収入_1133").Value))
                    RS_T.Fields("課税収入_1133").Value = KijyunProduct
                Case 1141 '[内]その他
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1141").Value), 0, CLng(RS_T.Fields("課税収入_1141").Value))
                    RS_T.Fields("課税収入_1141").Value = KijyunProduct
                Case 1142 '[内]その他
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1142").Value), 0, CLng(RS_T.Fields("課税収入_1142").Value))
                    RS_T.Fields("課税収入_1142").Value = KijyunProduct
                Case 1143 '[内]その他
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1143").Value), 0, CLng(RS_T.Fields("課税収入_1143").Value))
                    RS_T.Fields("課税収入_1143").Value = KijyunProduct
                Case 1151 '[内]3%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1151").Value), 0, CLng(RS_T.Fields("課税収入_1151").Value))
                    RS_T.Fields("課税収入_1151").Value = KijyunProduct
                Case 1152 '[内]3%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1152").Value), 0, CLng(RS_T.Fields("課税収入_1152").Value))
                    RS_T.Fields("課税収入_1152").Value = KijyunProduct
                Case 1153 '[内]3%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1153").Value), 0, CLng(RS_T.Fields("課税収入_1153").Value))
                    RS_T.Fields("課税収入_1153").Value = KijyunProduct
                Case 1161 '[内]2%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1161").Value), 0, CLng(RS_T.Fields("課税収入_1161").Value))
                    RS_T.Fields("課税収入_1161").Value = KijyunProduct
                Case 1162 '[内]2%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1162").Value), 0, CLng(RS_T.Fields("課税収入_1162").Value))
                    RS_T.Fields("課税収入_1162").Value = KijyunProduct
                Case 1163 '[内]2%
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税収入_1163").Value), 0, CLng(RS_T.Fields("課税収入_1163").Value))
                    RS_T.Fields("課税収入_1163").Value = KijyunProduct
                    '不特定
                Case 5101
                    ' From here on, column names no longer repeat the code. 5101, 5102 and 5103
                    ' feed the 51 column family with the suffixes _8, _10 and _K8 in that order.
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税売上に係る課税仕入_51_8").Value), 0, CLng(RS_T.Fields("課税売上に係る課税仕入_51_8").Value))
                    RS_T.Fields("課税売上に係る課税仕入_51_8").Value = KijyunProduct
                Case 5102 '特定
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税売上に係る課税仕入_51_10").Value), 0, CLng(RS_T.Fields("課税売上に係る課税仕入_51_10").Value))
                    RS_T.Fields("課税売上に係る課税仕入_51_10").Value = KijyunProduct
                Case 5103 '軽
                    KijyunProduct += If(IsDBNull(RS_T.Fields("課税売上に係る課税仕入_51_K8").Value), 0, CLng(RS_T.Fields("課税売上に係る課税仕入_51_K8").Value))
                    RS_T.Fields("課税売上に係る課税仕入_51_K8").Value = KijyunProduct

                ' 6101, 6102 and 6103 follow the same pattern for the 61 family, writing to _8,
                ' _10 and _K8.
                Case 6101
                    KijyunProduct += If(IsDBNull(RS_T.Fields("非課税売上に係る課税仕入_61_8").Value), 0, CLng(RS_T.Fields("非課税売上に係る課税仕入_61_8").Value))
                    RS_T.Fields("非課税売上に係る課税仕入_61_8").Value = KijyunProduct
                Case 6102 '特定
                    KijyunProduct += If(IsDBNull(RS_T.Fields("非課税売上に係る課税仕入_61_10").Value), 0, CLng(RS_T.Fields("非課税売上に係る課税仕入_61_10").Value))
                    RS_T.Fields("非課税売上に係る課税仕入_61_10").Value = KijyunProduct
                Case 6103 '軽
                    KijyunProduct += If(IsDBNull(RS_T.Fields("非課税売上に係る課税仕入_61_K8").Value), 0, CLng(RS_T.Fields("非課税売上に係る課税仕入_61_K8").Value))
                    RS_T.Fields("非課税売上に係る課税仕入_61_K8").Value = KijyunProduct


                ' 7101, 7102 and 7103 do likewise for the 71 family. Codes 51, 61 and 71 on their
                ' own still go to the unsuffixed columns handled earlier, so a category total
                ' split across suffixed and unsuffixed columns must be summed by whatever reads
                ' RS_T.
                Case 7101
                    KijyunProduct += If(IsDBNull(RS_T.Fields("共通課税仕入_71_8").Value), 0, CLng(RS_T.Fields("共通課税仕入_71_8").Value))
                    RS_T.Fields("共通課税仕入_71_8").Value = KijyunProduct
                Case 7102 '特定
                    KijyunProduct += If(IsDBNull(RS_T.Fields("共通課税仕入_71_10").Value), 0, CLng(RS_T.Fields("共通課税仕入_71_10").Value))
                    RS_T.Fields("共通課税仕入_71_10").Value = KijyunProduct
                Case 7103 '軽
                    KijyunProduct += If(IsDBNull(RS_T.Fields("共通課税仕入_71_K8").Value), 0, CLng(RS_T.Fields("共通課税仕入_71_K8").Value))
                    RS_T.Fields("共通課税仕入_71_K8").Value = KijyunProduct
            End Select
        End If
    End Sub

End Module
