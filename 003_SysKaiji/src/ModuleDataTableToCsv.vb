' Writes a set of DataTables to one Shift_JIS text file, replacing any existing file: an optional
' header line first, then for each table an optional column-name row followed by one line per data
' row. Fields are wrapped in quote and joined by separator, and tables follow each other with no
' blank line between them.
Imports System.Text
Imports System.IO

Module ModuleDataTableToCsv
    ''' <summary>
    ''' DataTable[]をCSVファイルとして保存する関数
    ''' </summary>
    ''' <param name="Header">ヘッダ情報</param>
    ''' <param name="dts">保存するDataTable[]</param>
    ''' <param name="fileName">保存先のファイル名</param>
    ''' <param name="hasHeader">見出しを書くかどうか</param>
    ''' <param name="separator">区切り文字</param>
    ''' <param name="quote">"で囲む文字</param>
    ''' <param name="replace">quoteが value 内にある場合の置換後文字列</param>
    Sub SaveToCSV(Header As String, dts() As DataTable, ByVal fileName As String, ByVal hasHeader As Boolean, ByVal separator As String, ByVal quote As String, ByVal replace As String)
        Dim buf As String = Nothing

        ' False overwrites rather than appends; Using closes and flushes the writer even if an
        ' exception escapes.
        Using sw As New StreamWriter(fileName, False, Encoding.GetEncoding("shift_jis"))

        'ヘッダ情報
        If String.IsNullOrEmpty(Header) = False Then

            sw.WriteLine(Header)

        End If


        For Each tmpVal As DataTable In dts


            Dim maxRow As Integer = tmpVal.Rows.Count
            Dim maxCol As Integer = tmpVal.Columns.Count

            If hasHeader Then
                For j As Integer = 0 To maxCol - 1
                    If Not String.IsNullOrEmpty(quote) Then
                        buf = tmpVal.Columns(j).ColumnName.Replace(quote, replace)
                    Else
                        buf = tmpVal.Columns(j).ColumnName
                    End If
                    ' The last column ends the line; a table with no columns writes nothing, not
                    ' even for its rows.
                    If j <> maxCol - 1 Then
                        sw.Write(quote + buf + quote + separator)
                    Else
                        sw.WriteLine(quote + buf + quote)
                    End If
                Next
            End If
            For i As Integer = 0 To maxRow - 1

                For j As Integer = 0 To maxCol - 1

                    If Not String.IsNullOrEmpty(quote) Then
                        ' A DBNull cell becomes an empty string through ToString.
                        buf = tmpVal.Rows(i)(j).ToString.Replace(quote, replace)
                    Else
                        buf = tmpVal.Rows(i)(j).ToString
                    End If

                    If j <> maxCol - 1 Then
                        sw.Write(quote + buf + quote + separator)
                    Else
                        sw.WriteLine(quote + buf + quote)
                    End If

                Next
            Next

        Next


        End Using
    End Sub

End Module
