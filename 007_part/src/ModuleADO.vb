''' <summary>
''' Looks up recordset rows by criteria and keeps a shared table of column ordinals for a recordset
''' whose columns carry the names matched in Set_H_ZandakaFields. ADOFindFirst moves a recordset
''' onto a row matching a criteria string, retrying from the top when a forward search runs off the
''' end. Set_H_ZandakaFields fills the module-level H_Zandaka array, indexed by enum_H_Zandaka, with
''' each recognised column's ordinal. It must run against an open recordset before any code reads
''' fields through H_Zandaka.
''' </summary>
Module ModuleADO
    ''' <summary>
    ''' Find searches forward from the current row, so a match that lies before the cursor is missed
    ''' on the first pass; landing on EOF triggers a second pass from the first row. The same
    ''' recordset object is returned, and callers tell success from failure by its EOF flag after
    ''' the call.
    ''' </summary>
    Public Function ADOFindFirst(ByRef RS As ADODB.Recordset, ByRef Criteria As String) As ADODB.Recordset
        RS.Find(Criteria)
        If RS.EOF Then
            ' Errors in the retry, such as MoveFirst on an empty recordset, are discarded, so the
            ' caller learns of a failed search only through EOF.
            Try
                RS.MoveFirst()
                RS.Find(Criteria)
            Catch
            End Try
        End If
        Return RS
    End Function

    ''' <summary>
    ''' Each member's value is its slot in H_Zandaka, and members run consecutively from ID = 0, so
    ''' Zei_00 is 11 and Zei_7103 is 62, giving 63 slots. A new column needs a member here and a
    ''' matching Case in Set_H_ZandakaFields.
    ''' </summary>
    Public Enum enum_H_Zandaka
        ID = 0
        KoteiCode
        KamokuName
        JigyoKubun
        Total_L
        Total_R
        Month_Total_L
        Month_Total_R
        Zandaka
        SyoriYear
        SyoriMonth
        Zei_00
        Zei_01
        Zei_02
        Zei_03
        Zei_11
        Zei_31
        Zei_51
        Zei_61
        Zei_71
        Zei_81
        Zei_90
        Zei_99
        Zei_98
        Zei_97
        Zei_91
        Zei_111
        Zei_112
        Zei_113
        Zei_114
        Zei_115
        Zei_116
        Zei_05
        Zei_1101
        Zei_1102
        Zei_1103
        Zei_1111
        Zei_1112
        Zei_1113
        Zei_1121
        Zei_1122
        Zei_1123
        Zei_1131
        Zei_1132
        Zei_1133
        Zei_1141
        Zei_1142
        Zei_1143
        Zei_1151
        Zei_1152
        Zei_1153
        Zei_1161
        Zei_1162
        Zei_1163
        Zei_5101
        Zei_5102
        Zei_5103
        Zei_6101
        Zei_6102
        Zei_6103
        Zei_7101
        Zei_7102
        Zei_7103
    End Enum
    ''' <summary>
    ''' Sized from the enum's member count, so the upper bound is 62 and every member has one slot.
    ''' Slots start at 0 and change only when a matching column is found, so a column absent from
    ''' the recordset leaves its slot at 0, the first column's ordinal, or at whatever an earlier
    ''' call stored.
    ''' </summary>
    Public H_Zandaka(System.Enum.GetNames(GetType(enum_H_Zandaka)).Length - 1) As Integer
    ''' <summary>
    ''' Walks every field by ordinal and records that ordinal under the member whose column name
    ''' matches exactly, so the recordset's column order does not matter. Example: if 残高 is the
    ''' fifth field, H_Zandaka(enum_H_Zandaka.Zandaka) becomes 4, and
    ''' RS.Fields(H_Zandaka(enum_H_Zandaka.Zandaka)) then reads that column. Names with no Case are
    ''' ignored, and if two fields share a name the later ordinal wins.
    ''' </summary>
    Public Sub Set_H_ZandakaFields(ByRef RS As ADODB.Recordset)
        Dim i As Integer

        For i = 0 To RS.Fields.Count - 1
            Select Case RS.Fields(i).Name
                Case "ID"
                    H_Zandaka(enum_H_Zandaka.ID) = i
                Case "固定コード"
                    H_Zandaka(enum_H_Zandaka.KoteiCode) = i
                Case "科目名"
                    H_Zandaka(enum_H_Zandaka.KamokuName) = i
                Case "事業区分"
                    H_Zandaka(enum_H_Zandaka.JigyoKubun) = i
                Case "借方累計"
                    H_Zandaka(enum_H_Zandaka.Total_L) = i
                Case "貸方累計"
                    H_Zandaka(enum_H_Zandaka.Total_R) = i
                Case "月借方合計"
                    H_Zandaka(enum_H_Zandaka.Month_Total_L) = i
                Case "月貸方合計"
                    H_Zandaka(enum_H_Zandaka.Month_Total_R) = i
                Case "残高"
                    H_Zandaka(enum_H_Zandaka.Zandaka) = i
                ' The Year and Month columns are stored under SyoriYear and SyoriMonth.
                Case "Year"
                    H_Zandaka(enum_H_Zandaka.SyoriYear) = i
                Case "Month"
                    H_Zandaka(enum_H_Zandaka.SyoriMonth) = i
                Case "未使用_00"
                    H_Zandaka(enum_H_Zandaka.Zei_00) = i
                Case "課税支出に係る特定収入_01"
                    H_Zandaka(enum_H_Zandaka.Zei_01) = i
                Case "使金不特定の特定収入_02"
                    H_Zandaka(enum_H_Zandaka.Zei_02) = i
                Case "特定収入以外の収入_03"
                    H_Zandaka(enum_H_Zandaka.Zei_03) = i
                Case "課税売上_11"
                    H_Zandaka(enum_H_Zandaka.Zei_11) = i
                Case "非課税売上_31"
                    H_Zandaka(enum_H_Zandaka.Zei_31) = i
                Case "課税売上に係る課税仕入_51"
                    H_Zandaka(enum_H_Zandaka.Zei_51) = i
                Case "非課税売上に係る課税仕入_61"
                    H_Zandaka(enum_H_Zandaka.Zei_61) = i
                Case "共通課税仕入_71"
                    H_Zandaka(enum_H_Zandaka.Zei_71) = i
                Case "課税支出外_81"
                    H_Zandaka(enum_H_Zandaka.Zei_81) = i
                Case "課税区分が未確定取引_90"
                    H_Zandaka(enum_H_Zandaka.Zei_90) = i
                Case "内部取引_99"
                    H_Zandaka(enum_H_Zandaka.Zei_99) = i
                Case "内部取引_98"
                    H_Zandaka(enum_H_Zandaka.Zei_98) = i
                Case "内部取引_97"
                    H_Zandaka(enum_H_Zandaka.Zei_97) = i
                Case "内部取引_91"
                    H_Zandaka(enum_H_Zandaka.Zei_91) = i
                Case "課税収入_111"
                    H_Zandaka(enum_H_Zandaka.Zei_111) = i
                Case "課税収入_112"
                    H_Zandaka(enum_H_Zandaka.Zei_112) = i
                Case "課税収入_113"
                    H_Zandaka(enum_H_Zandaka.Zei_113) = i
                Case "課税収入_114"
                    H_Zandaka(enum_H_Zandaka.Zei_114) = i
                Case "課税収入_115"
                    H_Zandaka(enum_H_Zandaka.Zei_115) = i
                Case "課税収入_116"
                    H_Zandaka(enum_H_Zandaka.Zei_116) = i
                Case "不課税_05"
                    H_Zandaka(enum_H_Zandaka.Zei_05) = i
                Case "課税収入_1101"
                    H_Zandaka(enum_H_Zandaka.Zei_1101) = i
                Case "課税収入_1102"
                    H_Zandaka(enum_H_Zandaka.Zei_1102) = i
                Case "課税収入_1103"
                    H_Zandaka(enum_H_Zandaka.Zei_1103) = i
                Case "課税収入_1111"
                    H_Zandaka(enum_H_Zandaka.Zei_1111) = i
                Case "課税収入_1112"
                    H_Zandaka(enum_H_Zandaka.Zei_1112) = i
                Case "課税収入_1113"
                    H_Zandaka(enum_H_Zandaka.Zei_1113) = i
                Case "課税収入_1121"
                    H_Zandaka(enum_H_Zandaka.Zei_1121) = i
                Case "課税収入_1122"
                    H_Zandaka(enum_H_Zandaka.Zei_1122) = i
                Case "課税収入_1123"
                    H_Zandaka(enum_H_Zandaka.Zei_1123) = i
                Case "課税収入_1131"
                    H_Zandaka(enum_H_Zandaka.Zei_1131) = i
                Case "課税収入_1132"
                    H_Zandaka(enum_H_Zandaka.Zei_1132) = i
                Case "課税収入_1133"
                    H_Zandaka(enum_H_Zandaka.Zei_1133) = i
                Case "課税収入_1141"
                    H_Zandaka(enum_H_Zandaka.Zei_1141) = i
                Case "課税収入_1142"
                    H_Zandaka(enum_H_Zandaka.Zei_1142) = i
                Case "課税収入_1143"
                    H_Zandaka(enum_H_Zandaka.Zei_1143) = i
                Case "課税収入_1151"
                    H_Zandaka(enum_H_Zandaka.Zei_1151) = i
                Case "課税収入_1152"
                    H_Zandaka(enum_H_Zandaka.Zei_1152) = i
                Case "課税収入_1153"
                    H_Zandaka(enum_H_Zandaka.Zei_1153) = i
                Case "課税収入_1161"
                    H_Zandaka(enum_H_Zandaka.Zei_1161) = i
                Case "課税収入_1162"
                    H_Zandaka(enum_H_Zandaka.Zei_1162) = i
                Case "課税収入_1163"
                    H_Zandaka(enum_H_Zandaka.Zei_1163) = i
                ' Column suffixes _8, _10 and _K8 map to member suffixes 01, 02 and 03, so
                ' 課税売上に係る課税仕入_51_10 lands in Zei_5102; the 61 and 71 groups below follow the same
                ' pattern.
                Case "課税売上に係る課税仕入_51_8"
                    H_Zandaka(enum_H_Zandaka.Zei_5101) = i
                Case "課税売上に係る課税仕入_51_10"
                    H_Zandaka(enum_H_Zandaka.Zei_5102) = i
                Case "課税売上に係る課税仕入_51_K8"
                    H_Zandaka(enum_H_Zandaka.Zei_5103) = i
                Case "非課税売上に係る課税仕入_61_8"
                    H_Zandaka(enum_H_Zandaka.Zei_6101) = i
                Case "非課税売上に係る課税仕入_61_10"
                    H_Zandaka(enum_H_Zandaka.Zei_6102) = i
                Case "非課税売上に係る課税仕入_61_K8"
                    H_Zandaka(enum_H_Zandaka.Zei_6103) = i
                Case "共通課税仕入_71_8"
                    H_Zandaka(enum_H_Zandaka.Zei_7101) = i
                Case "共通課税仕入_71_10"
                    H_Zandaka(enum_H_Zandaka.Zei_7102) = i
                Case "共通課税仕入_71_K8"
                    H_Zandaka(enum_H_Zandaka.Zei_7103) = i
            End Select
        Next
    End Sub

End Module
