' Turns rows of an ADODB recordset into stZandaka balance values, adds them together and writes
' them out as comma-separated text. SetZandaka and CopyFieldZandaka read the same field positions:
' 2 to 5 for the balances, 8, 9, 課税_115 and 課税_116 for the sums, and 12 to 15 for the differences.
' Both put 0 wherever a field is DBNull. CalcJunSisan adds two such values member by member, and
' ClearZandaka gives an all-zero value to start from. One SetZandakaCsvBuffer overload builds a
' line from a stZandaka plus raw fields 1, 6 and 7, while the other writes out the first
' FieldCount fields as they are.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Partial Module ModuleCsv

        '残高のコピー
	Private Function CalcJunSisan(ByVal BSJunSisan As stZandaka, ByVal BSKamoku As stZandaka) As stZandaka
		
		' The result starts as a copy of BSJunSisan, so any member not summed below keeps
		' BSJunSisan's value and BSKamoku's value for it is dropped. For example, a ZenGetuZan of
		' 100 plus 30 gives 130.
		CalcJunSisan = BSJunSisan
		With CalcJunSisan
			.ZenGetuZan = BSJunSisan.ZenGetuZan + BSKamoku.ZenGetuZan
			.Total_L = BSJunSisan.Total_L + BSKamoku.Total_L
			.Total_R = BSJunSisan.Total_R + BSKamoku.Total_R
			.TougetuZan = BSJunSisan.TougetuZan + BSKamoku.TougetuZan

            .Tax99Sum = BSJunSisan.Tax99Sum + BSKamoku.Tax99Sum
            .Tax98Sum = BSJunSisan.Tax98Sum + BSKamoku.Tax98Sum
            .Tax97Sum = BSJunSisan.Tax97Sum + BSKamoku.Tax97Sum
            .Tax91Sum = BSJunSisan.Tax91Sum + BSKamoku.Tax91Sum

            .Tax99Sagaku = BSJunSisan.Tax99Sagaku + BSKamoku.Tax99Sagaku
            .Tax98Sagaku = BSJunSisan.Tax98Sagaku + BSKamoku.Tax98Sagaku
            .Tax97Sagaku = BSJunSisan.Tax97Sagaku + BSKamoku.Tax97Sagaku
            .Tax91Sagaku = BSJunSisan.Tax91Sagaku + BSKamoku.Tax91Sagaku
		End With
		
	End Function
	
	
	
	'======================================================================
	' 関数名 : CopyFieldZandaka()
	'
	' 機能   : レコードセットフィールドを残高項目にコピーする(課税区分付き)
	'
	' 引数   : RS;コピー元レコードセット
	'
	' 戻り値 : コピーした値
	'
	'
	' 備考   : 課税区分対応　97年４月から　7/30/97
	'======================================================================
	Private Function CopyFieldZandaka(ByRef RS As ADODB.Recordset) As stZandaka
		
		With CopyFieldZandaka
			' IIf returns Object, and Option Strict Off lets it convert into the numeric member
			' without a cast. DBNull becomes 0 so that later sums in CalcJunSisan do not fail.
			.ZenGetuZan = VB.IIf(IsDBNull(RS.Fields(2).Value), 0, RS.Fields(2).Value)
			.Total_L = VB.IIf(IsDBNull(RS.Fields(3).Value), 0, RS.Fields(3).Value)
			.Total_R = VB.IIf(IsDBNull(RS.Fields(4).Value), 0, RS.Fields(4).Value)
			.TougetuZan = VB.IIf(IsDBNull(RS.Fields(5).Value), 0, RS.Fields(5).Value)
			
            .Tax99Sum = VB.IIf(IsDBNull(RS.Fields(8).Value), 0, RS.Fields(8).Value)
            .Tax98Sum = VB.IIf(IsDBNull(RS.Fields(9).Value), 0, RS.Fields(9).Value)
            ' These two members are read through named index constants, unlike the literal
            ' positions used for the other members.
            .Tax97Sum = VB.IIf(IsDBNull(RS.Fields(課税_115).Value), 0, RS.Fields(課税_115).Value)
            .Tax91Sum = VB.IIf(IsDBNull(RS.Fields(課税_116).Value), 0, RS.Fields(課税_116).Value)

            .Tax99Sagaku = VB.IIf(IsDBNull(RS.Fields(12).Value), 0, RS.Fields(12).Value)
            .Tax98Sagaku = VB.IIf(IsDBNull(RS.Fields(13).Value), 0, RS.Fields(13).Value)
            .Tax97Sagaku = VB.IIf(IsDBNull(RS.Fields(14).Value), 0, RS.Fields(14).Value)
            .Tax91Sagaku = VB.IIf(IsDBNull(RS.Fields(15).Value), 0, RS.Fields(15).Value)
		End With
		
		
	End Function
	
	'======================================================================
	' 関数名 : SetZandakaCsvBuffer()
	'
	' 機能   : csvバッファーに残高をセットする
	'
	' 引数   : buff; バッファ
	'         values; データ
	'         RS;     レコードセット
	'======================================================================
	Private Sub SetZandakaCsvBuffer(ByRef buff As String, ByRef value As stZandaka, ByVal kamokuCode As Integer, ByRef RS As ADODB.Recordset)
		
		' Assignment replaces whatever buff held before, so each call yields exactly one line with
		' 16 columns: code, field 1, four balances, fields 6 and 7, four sums and four
		' differences.
		buff = kamokuCode
		buff = buff & "," & RS.Fields(1).Value
		
		buff = buff & "," & value.ZenGetuZan
		buff = buff & "," & value.Total_L
		buff = buff & "," & value.Total_R
		buff = buff & "," & value.TougetuZan
		
		' Fields 6 and 7 are written straight from the recordset, with no DBNull check, unlike the
		' stZandaka members.
		buff = buff & "," & RS.Fields(6).Value
		buff = buff & "," & RS.Fields(7).Value
		
		buff = buff & "," & value.Tax99Sum
		buff = buff & "," & value.Tax98Sum
		buff = buff & "," & value.Tax97Sum
		buff = buff & "," & value.Tax91Sum
		buff = buff & "," & value.Tax99Sagaku
		buff = buff & "," & value.Tax98Sagaku
		buff = buff & "," & value.Tax97Sagaku
		buff = buff & "," & value.Tax91Sagaku
	End Sub
	
	
	'======================================================================
	' 関数名 : SetZandakaCsvBuffer()
	'
	' 機能   : csvバッファーに残高をセットする
	'
	' 引数   : buff; バッファ
	'         RS;     レコードセット
	'         FielCount ; Dim FieldCount As Integer
	'======================================================================
	Private Sub SetZandakaCsvBuffer(ByRef buff As String, ByRef RS As ADODB.Recordset, ByRef FieldCount As Integer)
		Dim i As Integer
		
		' Appends to the existing contents of buff and adds a comma after every value, with DBNull
		' written as 0. For example, the values 5, DBNull and 7 give "5,0,7,".
		For i = 0 To FieldCount - 1
			buff = buff & VB.IIf(IsDBNull(RS.Fields(i).Value), 0, RS.Fields(i).Value) & ","
		Next 
		' Removes the one trailing comma left by the loop, so "5,0,7," becomes "5,0,7". This
		' relies on buff being non-empty at this point.
		buff = VB.Left(buff, Len(buff) - 1)
	End Sub
	
	
	'======================================================================
	' 関数名 : SetZandaka()
	'
	' 機能   : レコードセットから残高項目を作成する
	'
	' 引数   : RS; コピー元レコードセット
	'
	'
	' 備考   :  課税区分は　97年４月
	'======================================================================
	Private Function SetZandaka(ByRef RS As ADODB.Recordset) As stZandaka
		
		' Uses the same field mapping and the same DBNull-to-0 rule as CopyFieldZandaka, so the
		' two give equal results for the same row.
		With SetZandaka
			.ZenGetuZan = VB.IIf(IsDBNull(RS.Fields(2).Value), 0, RS.Fields(2).Value)
			.Total_L = VB.IIf(IsDBNull(RS.Fields(3).Value), 0, RS.Fields(3).Value)
			.Total_R = VB.IIf(IsDBNull(RS.Fields(4).Value), 0, RS.Fields(4).Value)
			.TougetuZan = VB.IIf(IsDBNull(RS.Fields(5).Value), 0, RS.Fields(5).Value)
			
            .Tax99Sum = VB.IIf(IsDBNull(RS.Fields(8).Value), 0, RS.Fields(8).Value)
            .Tax98Sum = VB.IIf(IsDBNull(RS.Fields(9).Value), 0, RS.Fields(9).Value)
            .Tax97Sum = VB.IIf(IsDBNull(RS.Fields(課税_115).Value), 0, RS.Fields(課税_115).Value)
            .Tax91Sum = VB.IIf(IsDBNull(RS.Fields(課税_116).Value), 0, RS.Fields(課税_116).Value)

            .Tax99Sagaku = VB.IIf(IsDBNull(RS.Fields(12).Value), 0, RS.Fields(12).Value)
            .Tax98Sagaku = VB.IIf(IsDBNull(RS.Fields(13).Value), 0, RS.Fields(13).Value)
            .Tax97Sagaku = VB.IIf(IsDBNull(RS.Fields(14).Value), 0, RS.Fields(14).Value)
            .Tax91Sagaku = VB.IIf(IsDBNull(RS.Fields(15).Value), 0, RS.Fields(15).Value)
            
		End With
	End Function
	
	''' <summary>
	''' Returns a value with every listed member set to 0, which works as a starting total to which
	''' CalcJunSisan can add each row.
	''' </summary>
	Private Function ClearZandaka() As stZandaka
		
		With ClearZandaka
			.ZenGetuZan = 0
			.Total_L = 0
			.Total_R = 0
			.TougetuZan = 0
			
            .Tax99Sum = 0
            .Tax98Sum = 0
            .Tax97Sum = 0
            .Tax91Sum = 0

            .Tax99Sagaku = 0
            .Tax98Sagaku = 0
            .Tax97Sagaku = 0
            .Tax91Sagaku = 0
		End With
	End Function
End Module
