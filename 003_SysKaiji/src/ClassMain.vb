''' <summary>
''' Writes one tab-delimited CSV file as soon as the object is constructed. The constructor stores
''' the serial and file name, asks a new ClassZaimuKaiji for a header built from the serial and
''' HoujinNumber, and passes that header with every table in dts to ModuleDataTableToCsv.SaveToCSV.
''' All six listed serial values take identical steps. A serial value not listed falls through the
''' Select Case, and no file is written.
''' </summary>
Public Class ClassMain
    Private CsvSerial As ClassZaimuKaiji.enumCsvSerial
    Private CsvFileName As String

    Sub New(ByVal _csvSerial As ClassZaimuKaiji.enumCsvSerial, ByVal _csvFileName As String, ByVal HoujinNumber As String, ByVal dts() As DataTable)
        CsvSerial = _csvSerial
        CsvFileName = _csvFileName
        Dim strHeader As String = ""

        ' Each branch creates its own ClassZaimuKaiji, so no header state carries over between
        ' constructions. Chr(9) makes the tab character the field separator.
        Select Case _csvSerial
            Case ClassZaimuKaiji.enumCsvSerial.CS_ID
                strHeader = New ClassZaimuKaiji().SetHeader(_csvSerial, HoujinNumber)
                ModuleDataTableToCsv.SaveToCSV(strHeader, dts, _csvFileName, False, Chr(9), "", "")
            Case ClassZaimuKaiji.enumCsvSerial.PL_ID
                strHeader = New ClassZaimuKaiji().SetHeader(_csvSerial, HoujinNumber)
                ModuleDataTableToCsv.SaveToCSV(strHeader, dts, _csvFileName, False, Chr(9), "", "")
            Case ClassZaimuKaiji.enumCsvSerial.BS_ID
                strHeader = New ClassZaimuKaiji().SetHeader(_csvSerial, HoujinNumber)
                ModuleDataTableToCsv.SaveToCSV(strHeader, dts, _csvFileName, False, Chr(9), "", "")
            Case ClassZaimuKaiji.enumCsvSerial.CS_NAIBU_ID
                strHeader = New ClassZaimuKaiji().SetHeader(_csvSerial, HoujinNumber)
                ModuleDataTableToCsv.SaveToCSV(strHeader, dts, _csvFileName, False, Chr(9), "", "")
            Case ClassZaimuKaiji.enumCsvSerial.PL_NAIBU_ID
                strHeader = New ClassZaimuKaiji().SetHeader(_csvSerial, HoujinNumber)
                ModuleDataTableToCsv.SaveToCSV(strHeader, dts, _csvFileName, False, Chr(9), "", "")
            Case ClassZaimuKaiji.enumCsvSerial.BS_NAIBU_ID
                strHeader = New ClassZaimuKaiji().SetHeader(_csvSerial, HoujinNumber)
                ModuleDataTableToCsv.SaveToCSV(strHeader, dts, _csvFileName, False, Chr(9), "", "")
        End Select
    End Sub

End Class
