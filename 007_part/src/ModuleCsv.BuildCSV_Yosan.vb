' Writes a budget recordset to an already open file as comma-separated lines, one per source
' record, then adds five summary lines computed from selected records. The function scans the
' recordset once. While it echoes each record, it copies the amounts of a fixed set of record
' codes into stYosan holders. After the loop it combines those holders by subtraction and addition
' into the summary rows 980000, 980100, 980200, 980400 and 980402. The summaries must be computed
' in the order written, because 980400 uses the first three and 980402 uses 980400.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Module ModuleCsv

	''' <summary>
	''' Expects RS to be positioned on its first row with at least one row present, because the year
	''' is read and the loop body runs before any EOF check. FileNum must already be open for
	''' output. The function leaves RS at EOF and returns 0 on every path.
	''' </summary>
	Function BuildCSV_Yosan(ByRef RS As ADODB.Recordset, _
				   ByRef CSV_Name As String, ByRef FileNum As Short) As Short

		Dim buf As Integer
		Dim col As Short
		Dim CSV_Rec As String
		' One stYosan holder per code. The codes read straight from the recordset are 980001,
		' 980002, 980101, 980102, 980201, 980202, 980300, 980350 (held in row9803502), 980401 and
		' 990310. The holders 980000, 980100, 980200, 980400 and 980402 are only computed after
		' the scan.
		Dim row980001, row980002, row980101, row980102 As stYosan
		Dim row980201, row980202, row980401 As stYosan
		Dim row980000, row980100, row980200, row980300, row980402 As stYosan
		Dim row980400, row990310, row9803502 As stYosan

		BuildCSV_Yosan = 0

		row980002 = New stYosan
		row980102 = New stYosan
		row980202 = New stYosan
		row980001 = New stYosan
		row980101 = New stYosan
		row980201 = New stYosan
		row980300 = New stYosan
		row980400 = New stYosan
		row990310 = New stYosan
		row980402 = New stYosan
		row9803502 = New stYosan

		' The year comes from the first record and is stamped on every summary line, while the
		' per-record lines echo each record's own field 1.
		Dim 年 As Short = CShort(RS.Fields(1).Value)
		'予算書に必要な部分だけをcsvに出力する
		col = RS.Fields.Count
		'全レコードをスキャンする
		Do
			' Cleared on each pass because the lines below build the record by appending.
			CSV_Rec = ""
			' Field 0 holds the record code, which selects the holder, if any, that receives this
			' record's amounts; codes outside the list are still echoed but feed no summary.
			buf = RS.Fields(0).Value
			If buf = 980001 Then
				' Field 7 goes to Yosan, and fields 3 to 6 go to Tax91Yosan, Tax99Yosan,
				' Tax98Yosan and Tax97Yosan, with a NULL field becoming 0. If a code occurs more
				' than once, the later record overwrites the earlier one.
				row980001.Yosan = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
				row980001.Tax91Yosan = If(IsDBNull(RS.Fields(3).Value), 0, RS.Fields(3).Value)
				row980001.Tax99Yosan = If(IsDBNull(RS.Fields(4).Value), 0, RS.Fields(4).Value)
				row980001.Tax98Yosan = If(IsDBNull(RS.Fields(5).Value), 0, RS.Fields(5).Value)
				row980001.Tax97Yosan = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
			ElseIf buf = 980002 Then
				row980002.Yosan = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
				row980002.Tax91Yosan = If(IsDBNull(RS.Fields(3).Value), 0, RS.Fields(3).Value)
				row980002.Tax99Yosan = If(IsDBNull(RS.Fields(4).Value), 0, RS.Fields(4).Value)
				row980002.Tax98Yosan = If(IsDBNull(RS.Fields(5).Value), 0, RS.Fields(5).Value)
				row980002.Tax97Yosan = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
			ElseIf buf = 980101 Then
				row980101.Yosan = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
				row980101.Tax91Yosan = If(IsDBNull(RS.Fields(3).Value), 0, RS.Fields(3).Value)
				row980101.Tax99Yosan = If(IsDBNull(RS.Fields(4).Value), 0, RS.Fields(4).Value)
				row980101.Tax98Yosan = If(IsDBNull(RS.Fields(5).Value), 0, RS.Fields(5).Value)
				row980101.Tax97Yosan = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
			ElseIf buf = 980102 Then
				row980102.Yosan = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
				row980102.Tax91Yosan = If(IsDBNull(RS.Fields(3).Value), 0, RS.Fields(3).Value)
				row980102.Tax99Yosan = If(IsDBNull(RS.Fields(4).Value), 0, RS.Fields(4).Value)
				row980102.Tax98Yosan = If(IsDBNull(RS.Fields(5).Value), 0, RS.Fields(5).Value)
				row980102.Tax97Yosan = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
			ElseIf buf = 980201 Then
				row980201.Yosan = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
				row980201.Tax91Yosan = If(IsDBNull(RS.Fields(3).Value), 0, RS.Fields(3).Value)
				row980201.Tax99Yosan = If(IsDBNull(RS.Fields(4).Value), 0, RS.Fields(4).Value)
				row980201.Tax98Yosan = If(IsDBNull(RS.Fields(5).Value), 0, RS.Fields(5).Value)
				row980201.Tax97Yosan = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
			ElseIf buf = 980202 Then
				row980202.Yosan = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
				row980202.Tax91Yosan = If(IsDBNull(RS.Fields(3).Value), 0, RS.Fields(3).Value)
				row980202.Tax99Yosan = If(IsDBNull(RS.Fields(4).Value), 0, RS.Fields(4).Value)
				row980202.Tax98Yosan = If(IsDBNull(RS.Fields(5).Value), 0, RS.Fields(5).Value)
				row980202.Tax97Yosan = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
			ElseIf buf = 980401 Then
				row980401.Yosan = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
				row980401.Tax91Yosan = If(IsDBNull(RS.Fields(3).Value), 0, RS.Fields(3).Value)
				row980401.Tax99Yosan = If(IsDBNull(RS.Fields(4).Value), 0, RS.Fields(4).Value)
				row980401.Tax98Yosan = If(IsDBNull(RS.Fields(5).Value), 0, RS.Fields(5).Value)
				row980401.Tax97Yosan = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
			ElseIf buf = 980300 Then
				row980300.Yosan = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
				row980300.Tax91Yosan = If(IsDBNull(RS.Fields(3).Value), 0, RS.Fields(3).Value)
				row980300.Tax99Yosan = If(IsDBNull(RS.Fields(4).Value), 0, RS.Fields(4).Value)
				row980300.Tax98Yosan = If(IsDBNull(RS.Fields(5).Value), 0, RS.Fields(5).Value)
				row980300.Tax97Yosan = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
			ElseIf buf = 980350 Then
				' Same field mapping as the other codes, but each value is converted with CLng
				' before it is stored.
				row9803502.Yosan = If(IsDBNull(RS.Fields(7).Value), 0, CLng(RS.Fields(7).Value))
				row9803502.Tax91Yosan = If(IsDBNull(RS.Fields(3).Value), 0, CLng(RS.Fields(3).Value))
				row9803502.Tax99Yosan = If(IsDBNull(RS.Fields(4).Value), 0, CLng(RS.Fields(4).Value))
				row9803502.Tax98Yosan = If(IsDBNull(RS.Fields(5).Value), 0, CLng(RS.Fields(5).Value))
				row9803502.Tax97Yosan = If(IsDBNull(RS.Fields(6).Value), 0, CLng(RS.Fields(6).Value))
			ElseIf buf = 990310 Then
				row990310.Yosan = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
				row990310.Tax91Yosan = If(IsDBNull(RS.Fields(3).Value), 0, RS.Fields(3).Value)
				row990310.Tax99Yosan = If(IsDBNull(RS.Fields(4).Value), 0, RS.Fields(4).Value)
				row990310.Tax98Yosan = If(IsDBNull(RS.Fields(5).Value), 0, RS.Fields(5).Value)
				row990310.Tax97Yosan = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
			End If
			' Every record is written, whether or not its code matched. The line holds the code,
			' field 1 and field 7, then fields 3 to 6 with NULL written as 0, then four
			' differences taken from field 7.
			CSV_Rec = CSV_Rec & RS.Fields(0).Value & "," & RS.Fields(1).Value & "," & RS.Fields(7).Value
			CSV_Rec = CSV_Rec & "," & If(IsDBNull(RS.Fields(3).Value), 0, RS.Fields(3).Value)
			CSV_Rec = CSV_Rec & "," & If(IsDBNull(RS.Fields(4).Value), 0, RS.Fields(4).Value)
			CSV_Rec = CSV_Rec & "," & If(IsDBNull(RS.Fields(5).Value), 0, RS.Fields(5).Value)
			CSV_Rec = CSV_Rec & "," & If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
			' The first difference subtracts field 3 alone. The next three subtract field 4, then
			' fields 4 and 5, then fields 4, 5 and 6, so field 3 never joins the running total.
			' For example, field 7 of 1000 with fields 3 to 6 of 100, 50, 30 and 20 gives 900,
			' 950, 920 and 900.
			CSV_Rec = CSV_Rec & "," & RS.Fields(7).Value - If(IsDBNull(RS.Fields(3).Value), 0, RS.Fields(3).Value)
			CSV_Rec = CSV_Rec & "," & RS.Fields(7).Value - If(IsDBNull(RS.Fields(4).Value), 0, RS.Fields(4).Value)
			CSV_Rec = CSV_Rec & "," & RS.Fields(7).Value - (If(IsDBNull(RS.Fields(4).Value), 0, RS.Fields(4).Value) + If(IsDBNull(RS.Fields(5).Value), 0, RS.Fields(5).Value))
			CSV_Rec = CSV_Rec & "," & RS.Fields(7).Value - (If(IsDBNull(RS.Fields(4).Value), 0, RS.Fields(4).Value) + If(IsDBNull(RS.Fields(5).Value), 0, RS.Fields(5).Value) + If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value))
			' ------------
			PrintLine(FileNum, CSV_Rec)
			' ------------
			RS.MoveNext()
		Loop Until RS.EOF

		' Summary 980000 is 980001 minus 980002, column by column; for example, Yosan values of
		' 500 and 200 give 300.
		row980000.Yosan = row980001.Yosan - row980002.Yosan
		row980000.Tax91Yosan = row980001.Tax91Yosan - row980002.Tax91Yosan
		row980000.Tax99Yosan = row980001.Tax99Yosan - row980002.Tax99Yosan
		row980000.Tax98Yosan = row980001.Tax98Yosan - row980002.Tax98Yosan
		row980000.Tax97Yosan = row980001.Tax97Yosan - row980002.Tax97Yosan
		' Summary lines use the same eleven-column layout as the per-record lines. The last four
		' columns repeat the differences: Yosan minus Tax91Yosan, then Yosan minus the running
		' sums of Tax99Yosan, Tax98Yosan and Tax97Yosan. With Yosan 300 and Tax99, Tax98 and Tax97
		' of 50, 30 and 20, the final column is 300 - 100 = 200.
		CSV_Rec = 980000 & "," & 年 & "," & row980000.Yosan
		CSV_Rec = CSV_Rec & "," & row980000.Tax91Yosan
		CSV_Rec = CSV_Rec & "," & row980000.Tax99Yosan
		CSV_Rec = CSV_Rec & "," & row980000.Tax98Yosan
		CSV_Rec = CSV_Rec & "," & row980000.Tax97Yosan
		CSV_Rec = CSV_Rec & "," & row980000.Yosan - row980000.Tax91Yosan
		CSV_Rec = CSV_Rec & "," & row980000.Yosan - row980000.Tax99Yosan
		CSV_Rec = CSV_Rec & "," & row980000.Yosan - (row980000.Tax99Yosan + row980000.Tax98Yosan)
		CSV_Rec = CSV_Rec & "," & row980000.Yosan - (row980000.Tax99Yosan + row980000.Tax98Yosan + row980000.Tax97Yosan)
		' -----------
		PrintLine(FileNum, CSV_Rec)
		' -----------
		row980100.Yosan = row980101.Yosan - row980102.Yosan
		' Summary 980100 is 980101 minus 980102 in each column, built and written the same way as
		' 980000.
		row980100.Tax91Yosan = row980101.Tax91Yosan - row980102.Tax91Yosan
		row980100.Tax99Yosan = row980101.Tax99Yosan - row980102.Tax99Yosan
		row980100.Tax98Yosan = row980101.Tax98Yosan - row980102.Tax98Yosan
		row980100.Tax97Yosan = row980101.Tax97Yosan - row980102.Tax97Yosan
		CSV_Rec = 980100 & "," & 年 & "," & row980100.Yosan
		CSV_Rec = CSV_Rec & "," & row980100.Tax91Yosan
		CSV_Rec = CSV_Rec & "," & row980100.Tax99Yosan
		CSV_Rec = CSV_Rec & "," & row980100.Tax98Yosan
		CSV_Rec = CSV_Rec & "," & row980100.Tax97Yosan
		CSV_Rec = CSV_Rec & "," & row980100.Yosan - row980100.Tax91Yosan
		CSV_Rec = CSV_Rec & "," & row980100.Yosan - row980100.Tax99Yosan
		CSV_Rec = CSV_Rec & "," & row980100.Yosan - (row980100.Tax99Yosan + row980100.Tax98Yosan)
		CSV_Rec = CSV_Rec & "," & row980100.Yosan - (row980100.Tax99Yosan + row980100.Tax98Yosan + row980100.Tax97Yosan)
		' -----------
		PrintLine(FileNum, CSV_Rec)
		' -----------
		row980200.Yosan = row980201.Yosan - row980202.Yosan
		' Summary 980200 is 980201 minus 980202 in each column, with the same layout.
		row980200.Tax91Yosan = row980201.Tax91Yosan - row980202.Tax91Yosan
		row980200.Tax99Yosan = row980201.Tax99Yosan - row980202.Tax99Yosan
		row980200.Tax98Yosan = row980201.Tax98Yosan - row980202.Tax98Yosan
		row980200.Tax97Yosan = row980201.Tax97Yosan - row980202.Tax97Yosan
		CSV_Rec = 980200 & "," & 年 & "," & row980200.Yosan
		CSV_Rec = CSV_Rec & "," & row980200.Tax91Yosan
		CSV_Rec = CSV_Rec & "," & row980200.Tax99Yosan
		CSV_Rec = CSV_Rec & "," & row980200.Tax98Yosan
		CSV_Rec = CSV_Rec & "," & row980200.Tax97Yosan
		CSV_Rec = CSV_Rec & "," & row980200.Yosan - row980200.Tax91Yosan
		CSV_Rec = CSV_Rec & "," & row980200.Yosan - row980200.Tax99Yosan
		CSV_Rec = CSV_Rec & "," & row980200.Yosan - (row980200.Tax99Yosan + row980200.Tax98Yosan)
		CSV_Rec = CSV_Rec & "," & row980200.Yosan - (row980200.Tax99Yosan + row980200.Tax98Yosan + row980200.Tax97Yosan)
		' -----------
		PrintLine(FileNum, CSV_Rec)
		' -----------
		row980400.Yosan = row980000.Yosan + row980100.Yosan + row980200.Yosan - row980300.Yosan
		' Summary 980400 adds the three summaries just written and subtracts 980300 in each
		' column. Those summaries must already hold their values, so this block cannot move above
		' them.
		row980400.Tax91Yosan = row980000.Tax91Yosan + row980100.Tax91Yosan + row980200.Tax91Yosan - row980300.Tax91Yosan
		row980400.Tax99Yosan = row980000.Tax99Yosan + row980100.Tax99Yosan + row980200.Tax99Yosan - row980300.Tax99Yosan
		row980400.Tax98Yosan = row980000.Tax98Yosan + row980100.Tax98Yosan + row980200.Tax98Yosan - row980300.Tax98Yosan
		row980400.Tax97Yosan = row980000.Tax97Yosan + row980100.Tax97Yosan + row980200.Tax97Yosan - row980300.Tax97Yosan

		' Only Yosan is further reduced by the 980350 amount, and the tax columns stay as computed
		' above. As a result, the difference columns on the 980400 line use the reduced Yosan. For
		' example, 300 + 100 + 50 - 40 = 410, and a 980350 Yosan of 10 leaves 400.
		row980400.Yosan = row980400.Yosan - row9803502.Yosan

		CSV_Rec = 980400 & "," & 年 & "," & row980400.Yosan
		CSV_Rec = CSV_Rec & "," & row980400.Tax91Yosan
		CSV_Rec = CSV_Rec & "," & row980400.Tax99Yosan
		CSV_Rec = CSV_Rec & "," & row980400.Tax98Yosan
		CSV_Rec = CSV_Rec & "," & row980400.Tax97Yosan
		CSV_Rec = CSV_Rec & "," & row980400.Yosan - row980400.Tax91Yosan
		CSV_Rec = CSV_Rec & "," & row980400.Yosan - row980400.Tax99Yosan
		CSV_Rec = CSV_Rec & "," & row980400.Yosan - (row980400.Tax99Yosan + row980400.Tax98Yosan)
		CSV_Rec = CSV_Rec & "," & row980400.Yosan - (row980400.Tax99Yosan + row980400.Tax98Yosan + row980400.Tax97Yosan)
		' -----------
		PrintLine(FileNum, CSV_Rec)
		' -----------
		row980402.Yosan = row980400.Yosan + row980401.Yosan + row990310.Yosan
		' Summary 980402 adds 980400, including its 980350 reduction, to the 980401 and 990310
		' records in each column.
		row980402.Tax91Yosan = row980400.Tax91Yosan + row980401.Tax91Yosan + row990310.Tax91Yosan
		row980402.Tax99Yosan = row980400.Tax99Yosan + row980401.Tax99Yosan + row990310.Tax99Yosan
		row980402.Tax98Yosan = row980400.Tax98Yosan + row980401.Tax98Yosan + row990310.Tax98Yosan
		row980402.Tax97Yosan = row980400.Tax97Yosan + row980401.Tax97Yosan + row990310.Tax97Yosan
		' This is the last line written; the function does not close FileNum, so the file stays
		' open after it returns.
		CSV_Rec = 980402 & "," & 年 & "," & row980402.Yosan
		CSV_Rec = CSV_Rec & "," & row980402.Tax91Yosan
		CSV_Rec = CSV_Rec & "," & row980402.Tax99Yosan
		CSV_Rec = CSV_Rec & "," & row980402.Tax98Yosan
		CSV_Rec = CSV_Rec & "," & row980402.Tax97Yosan
		CSV_Rec = CSV_Rec & "," & row980402.Yosan - row980402.Tax91Yosan
		CSV_Rec = CSV_Rec & "," & row980402.Yosan - row980402.Tax99Yosan
		CSV_Rec = CSV_Rec & "," & row980402.Yosan - (row980402.Tax99Yosan + row980402.Tax98Yosan)
		CSV_Rec = CSV_Rec & "," & row980402.Yosan - (row980402.Tax99Yosan + row980402.Tax98Yosan + row980402.Tax97Yosan)
		' -----------
		PrintLine(FileNum, CSV_Rec)
		' -----------

	End Function

End Module
