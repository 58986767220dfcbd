' Builds a CSV of taxable amounts per service division and fixed code from two recordset queries,
' returning 0 on success and -1 otherwise. Rows from BuildCS_Kani_TaxIN_ZenQuery carry their own
' Year and Month, while rows from BuildCS_Kani_TaxIN_TouQuery are stamped with OperateYear and
' OperateMonth. Both sets are mapped into stKeijouTaxIN values in one list. The list is then
' filtered through CheckKaniKazeiKeijou and written, header first, to a file rebuilt from scratch.
' Each recordset is closed in a Finally block whether reading succeeds or not.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.IO
Partial Module ModuleCsv
#Region "計算書  課税 ()"
    ''' <summary>
    ''' The result stays -1 until the last data row has been written. A read failure returns early,
    ''' before the existing CSV is deleted. A write failure also leaves -1.
    ''' </summary>
    Public Function BuildCSV_Kani_TaxIN(ByVal Keiri() As Integer,
                                        ByVal TempFolder As String,
                                        ByVal csvFileName As String) As Integer
        Dim Rs As ADODB.Recordset
        Dim Struct As stKeijouTaxIN
        Dim StructList As New ArrayList
        Dim FileNO As Integer

        BuildCSV_Kani_TaxIN = -1
        Rs = BuildCS_Kani_TaxIN_ZenQuery()
        With Rs
            Try
                While .EOF = False
                    ' A conversion failure on any field, such as CDec on a null column value,
                    ' prints the message and leaves the function with -1. The enclosing Finally
                    ' still closes the recordset, and no file is written.
                    Try
                        Struct = New stKeijouTaxIN

                        Struct.Keijou.ServiceKubunID = .Fields("事業区分").Value
                        Struct.Keijou.ServiceKubunName = .Fields("区分名").Value.ToString
                        Struct.Year = .Fields("Year").Value
                        Struct.Month = .Fields("Month").Value
                        Struct.Keijou.KoteiCode = .Fields("固定コード").Value
                        Struct.Keijou.KamokuCode = .Fields("科目コード").Value
                        Struct.Keijou.KamokuName = .Fields("科目名").Value.ToString

                        ' Zei_8 adds two source columns. For example, 課税_111 = 100 and 課税_1111 =
                        ' 50 give 150, which is written under the header 課税1111. The other fields
                        ' rely on the implicit conversion that Option Strict Off permits.
                        Struct.Keijou.kazei111_10.Zei_8 = CDec(.Fields("課税_111").Value) + CDec(.Fields("課税_1111").Value)
                        Struct.Keijou.kazei111_10.Zei_10 = .Fields("課税_1112").Value
                        Struct.Keijou.kazei111_10.Zei_K8 = .Fields("課税_1113").Value

                        Struct.Keijou.kazei112_10.Zei_8 = CDec(.Fields("課税_112").Value) + CDec(.Fields("課税_1121").Value)
                        Struct.Keijou.kazei112_10.Zei_10 = .Fields("課税_1122").Value
                        Struct.Keijou.kazei112_10.Zei_K8 = .Fields("課税_1123").Value

                        Struct.Keijou.kazei113_10.Zei_8 = CDec(.Fields("課税_113").Value) + CDec(.Fields("課税_1131").Value)
                        Struct.Keijou.kazei113_10.Zei_10 = .Fields("課税_1132").Value
                        Struct.Keijou.kazei113_10.Zei_K8 = .Fields("課税_1133").Value

                        Struct.Keijou.kazei114_10.Zei_8 = CDec(.Fields("課税_114").Value) + CDec(.Fields("課税_1141").Value)
                        Struct.Keijou.kazei114_10.Zei_10 = .Fields("課税_1142").Value
                        Struct.Keijou.kazei114_10.Zei_K8 = .Fields("課税_1143").Value

                        Struct.Keijou.kazei115_10.Zei_8 = CDec(.Fields("課税_115").Value) + CDec(.Fields("課税_1151").Value)
                        Struct.Keijou.kazei115_10.Zei_10 = .Fields("課税_1152").Value
                        Struct.Keijou.kazei115_10.Zei_K8 = .Fields("課税_1153").Value

                        Struct.Keijou.kazei116_10.Zei_8 = CDec(.Fields("課税_116").Value) + CDec(.Fields("課税_1161").Value)
                        Struct.Keijou.kazei116_10.Zei_10 = .Fields("課税_1162").Value
                        Struct.Keijou.kazei116_10.Zei_K8 = .Fields("課税_1163").Value

                        StructList.Add(Struct)
                    Catch ex As Exception
                        Console.WriteLine(ex.Message)
                        Exit Function
                    End Try
                    ' MoveNext sits outside the inner Try, so it runs only after a row has been
                    ' added to the list.
                    .MoveNext()
                End While
            Finally
                .Close()
            End Try
        End With
        ' This second pass differs from the first only in taking Year and Month from OperateYear
        ' and OperateMonth rather than from record columns. Its rows follow the earlier ones in
        ' the output.
        Rs = BuildCS_Kani_TaxIN_TouQuery()
        With Rs
            Try
                While .EOF = False
                    Try
                        Struct = New stKeijouTaxIN

                        Struct.Keijou.ServiceKubunID = .Fields("事業区分").Value
                        Struct.Keijou.ServiceKubunName = .Fields("区分名").Value.ToString
                        Struct.Year = OperateYear
                        Struct.Month = OperateMonth
                        Struct.Keijou.KoteiCode = .Fields("固定コード").Value
                        Struct.Keijou.KamokuCode = .Fields("科目コード").Value
                        Struct.Keijou.KamokuName = .Fields("科目名").Value.ToString

                        Struct.Keijou.kazei111_10.Zei_8 = CDec(.Fields("課税_111").Value) + CDec(.Fields("課税_1111").Value)
                        Struct.Keijou.kazei111_10.Zei_10 = .Fields("課税_1112").Value
                        Struct.Keijou.kazei111_10.Zei_K8 = .Fields("課税_1113").Value

                        Struct.Keijou.kazei112_10.Zei_8 = CDec(.Fields("課税_112").Value) + CDec(.Fields("課税_1121").Value)
                        Struct.Keijou.kazei112_10.Zei_10 = .Fields("課税_1122").Value
                        Struct.Keijou.kazei112_10.Zei_K8 = .Fields("課税_1123").Value

                        Struct.Keijou.kazei113_10.Zei_8 = CDec(.Fields("課税_113").Value) + CDec(.Fields("課税_1131").Value)
                        Struct.Keijou.kazei113_10.Zei_10 = .Fields("課税_1132").Value
                        Struct.Keijou.kazei113_10.Zei_K8 = .Fields("課税_1133").Value

                        Struct.Keijou.kazei114_10.Zei_8 = CDec(.Fields("課税_114").Value) + CDec(.Fields("課税_1141").Value)
                        Struct.Keijou.kazei114_10.Zei_10 = .Fields("課税_1142").Value
                        Struct.Keijou.kazei114_10.Zei_K8 = .Fields("課税_1143").Value

                        Struct.Keijou.kazei115_10.Zei_8 = CDec(.Fields("課税_115").Value) + CDec(.Fields("課税_1151").Value)
                        Struct.Keijou.kazei115_10.Zei_10 = .Fields("課税_1152").Value
                        Struct.Keijou.kazei115_10.Zei_K8 = .Fields("課税_1153").Value

                        Struct.Keijou.kazei116_10.Zei_8 = CDec(.Fields("課税_116").Value) + CDec(.Fields("課税_1161").Value)
                        Struct.Keijou.kazei116_10.Zei_10 = .Fields("課税_1162").Value
                        Struct.Keijou.kazei116_10.Zei_K8 = .Fields("課税_1163").Value

                        StructList.Add(Struct)
                    Catch ex As Exception
                        Console.WriteLine(ex.Message)
                        Exit Function
                    End Try
                    .MoveNext()
                End While
            Finally
                .Close()
            End Try
        End With

        ' The loop walks backwards so that RemoveAt(i) only shifts entries already visited. With
        ' three rows where index 1 fails the check, indices 2, 1 and 0 are each tested once and
        ' two rows remain.
        For i As Integer = StructList.Count - 1 To 0 Step -1
            Dim s = CType(StructList.Item(i), stKeijouTaxIN)
            If CheckKaniKazeiKeijou(s.Keijou) = False Then
                StructList.RemoveAt(i)
            End If
        Next
        '---------- save to csv file  ----------
        If System.IO.File.Exists(TempFolder & csvFileName) = True Then
            ' Deleting first makes the Append-mode open below start an empty file instead of
            ' extending an earlier run. TempFolder must already end with a path separator, because
            ' the path is joined by plain concatenation.
            System.IO.File.Delete(TempFolder & csvFileName)
        End If

        ' FreeFile supplies an unused file number, which FileOpen, WriteLine and FileClose all
        ' share.
        FileNO = FreeFile()
        FileOpen(FileNO, TempFolder & csvFileName, OpenMode.Append)

        Try
            Dim ws As stKeijouTaxIN

            ' WriteLine separates values with commas, quotes strings and ends each record with a
            ' newline. The 22 header labels match, in order, the 22 values written per row.
            ' Division name, subject code and subject name are read but not written.
            WriteLine(FileNO,
                 "事業区分",
                 "Year",
                 "Month",
                 "固定コード",
                 "課税1111",
                 "課税1112",
                 "課税1113",
                 "課税1121",
                 "課税1122",
                 "課税1123",
                 "課税1131",
                 "課税1132",
                 "課税1133",
                 "課税1141",
                 "課税1142",
                 "課税1143",
                 "課税1151",
                 "課税1152",
                 "課税1153",
                 "課税1161",
                 "課税1162",
                 "課税1163"
                 )

            ' Each row writes the Zei_8, Zei_10 and Zei_K8 triple of every group in ascending
            ' group order, matching header suffixes 1, 2 and 3.
            For Each ws In StructList
                WriteLine(FileNO,
                     ws.Keijou.ServiceKubunID,
                     ws.Year,
                     ws.Month,
                     ws.Keijou.KoteiCode,
                     ws.Keijou.kazei111_10.Zei_8,
                     ws.Keijou.kazei111_10.Zei_10,
                     ws.Keijou.kazei111_10.Zei_K8,
                     ws.Keijou.kazei112_10.Zei_8,
                     ws.Keijou.kazei112_10.Zei_10,
                     ws.Keijou.kazei112_10.Zei_K8,
                     ws.Keijou.kazei113_10.Zei_8,
                     ws.Keijou.kazei113_10.Zei_10,
                     ws.Keijou.kazei113_10.Zei_K8,
                     ws.Keijou.kazei114_10.Zei_8,
                     ws.Keijou.kazei114_10.Zei_10,
                     ws.Keijou.kazei114_10.Zei_K8,
                     ws.Keijou.kazei115_10.Zei_8,
                     ws.Keijou.kazei115_10.Zei_10,
                     ws.Keijou.kazei115_10.Zei_K8,
                     ws.Keijou.kazei116_10.Zei_8,
                     ws.Keijou.kazei116_10.Zei_10,
                     ws.Keijou.kazei116_10.Zei_K8
                     )
            Next

            ' Success is reported only after every row has been written.
            BuildCSV_Kani_TaxIN = 0
        Catch ex As Exception
            ' A write error is printed without a newline and leaves the result at -1. Rows written
            ' before the error remain in the file, and Finally still releases the file number.
            Console.Write(ex.Message)
        Finally
            FileClose(FileNO)
        End Try

    End Function
#End Region

End Module
