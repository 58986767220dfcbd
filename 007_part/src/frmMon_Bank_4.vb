' Builds a bank transfer file of fixed 120-character records from the rows of frmMon_Bank_1's
' transfer grid, after the user checks the consigning party's bank details on this form.
' comExecute_Click validates the inputs and asks for a path. It then calls Save_Data, which fills
' a header (Header_Set), one data record per grid row (Data_Set, matched against the M_振込先 table),
' a trailer and an end record into the form-level arrays. comExecute_Click encodes each record as
' Shift_JIS and writes them as consecutive random-access records. On Load the bank details are
' read from Zaimu.INI, and on FormClosing they are written back, in a section whose name depends
' on the selected accounting type.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmMon_Bank_4
	Inherits System.Windows.Forms.Form


	'///////////////////////////
	'会計特別会計対応
	'///////////////////////////

	Private Const RECORD_SIZE As Integer = 120

	''' <summary>
	''' Header, trailer and end use only index 0. comExecute_Click re-dimensions all four arrays at
	''' the start of every run, so nothing carries over from an earlier run.
	''' </summary>
	Private Header_Record() As FURIKOMI_HEADER
	''' <summary>
	''' Data_Set grows this array one slot ahead of the rows it has filled, so its last element is
	''' always an unfilled, default record.
	''' </summary>
	Private Data_Record() As FURIKOMI_DATA
	Private Trailer_Record() As FURIKOMI_TRAILER
	Private End_Record() As FURIKOMI_END

	''' <summary>
	''' Number of data records stored so far. It is also the index of the next free slot in
	''' Data_Record.
	''' </summary>
	Private DataCount As Short

    ''' <summary>
    ''' Set on Load and appended to the INI section name in both Load and FormClosing, so each
    ''' accounting type keeps its own bank settings.
    ''' </summary>
    Private KeiriType As String

	''' <summary>
	''' Header record, type "1". VBFixedArray(n) declares n+1 elements, so the widths are
	''' 1+2+1+10+40+4+4+15+3+15+1+7+17 = 120.
	''' </summary>
	Private Structure FURIKOMI_HEADER
		<VBFixedArray(0)> Dim データ区分() As Char
		<VBFixedArray(1)> Dim 種別コード() As Char
		<VBFixedArray(0)> Dim コード区分() As Char
		<VBFixedArray(9)> Dim 委託者コード() As Char
		<VBFixedArray(39)> Dim 委託者名() As Char
		<VBFixedArray(3)> Dim 振込指定日() As Char
		<VBFixedArray(3)> Dim 委託者取引銀行コード() As Char
		<VBFixedArray(14)> Dim 委託者取引銀行名() As Char
		<VBFixedArray(2)> Dim 委託者取引支店コード() As Char
		<VBFixedArray(14)> Dim 委託者取引支店名() As Char
		<VBFixedArray(0)> Dim 預金種目() As Char
		<VBFixedArray(6)> Dim 口座番号() As Char
		<VBFixedArray(16)> Dim ダミー() As Char

		''' <summary>
		''' Fills every field with spaces of its declared width. Later LSet calls read .Length from
		''' these arrays, so this must run before any field is assigned.
		''' </summary>
		Public Sub Initialize()
			データ区分 = VB.StrDup(1, " ")
			種別コード = VB.StrDup(2, " ")
			コード区分 = VB.StrDup(1, " ")
			委託者コード = VB.StrDup(10, " ")
			委託者名 = VB.StrDup(40, " ")
			振込指定日 = VB.StrDup(4, " ")
			委託者取引銀行コード = VB.StrDup(4, " ")
			委託者取引銀行名 = VB.StrDup(15, " ")
			委託者取引支店コード = VB.StrDup(3, " ")
			委託者取引支店名 = VB.StrDup(15, " ")
			預金種目 = VB.StrDup(1, " ")
			口座番号 = VB.StrDup(7, " ")
			ダミー = VB.StrDup(17, " ")
		End Sub

		''' <summary>
		''' Concatenation order is the byte layout of the file. Reordering these lines or changing a
		''' width moves every later field.
		''' </summary>
		Public Function ToWriteData() As String
			Dim tmpStr As String = ""
			tmpStr = tmpStr & New String(データ区分)
			tmpStr = tmpStr & New String(種別コード)
			tmpStr = tmpStr & New String(コード区分)
			tmpStr = tmpStr & New String(委託者コード)
			tmpStr = tmpStr & New String(委託者名)
			tmpStr = tmpStr & New String(振込指定日)
			tmpStr = tmpStr & New String(委託者取引銀行コード)
			tmpStr = tmpStr & New String(委託者取引銀行名)
			tmpStr = tmpStr & New String(委託者取引支店コード)
			tmpStr = tmpStr & New String(委託者取引支店名)
			tmpStr = tmpStr & New String(預金種目)
			tmpStr = tmpStr & New String(口座番号)
			tmpStr = tmpStr & New String(ダミー)

			Return tmpStr
		End Function
	End Structure


	''' <summary>
	''' Data record, type "2". Widths 1+4+15+3+15+4+1+7+30+10+1+10+10+1+8 = 120.
	''' </summary>
	Private Structure FURIKOMI_DATA
		<VBFixedArray(0)> Dim データ区分() As Char
		<VBFixedArray(3)> Dim 受取人銀行番号() As Char
		<VBFixedArray(14)> Dim 受取人銀行名() As Char
		<VBFixedArray(2)> Dim 受取人支店番号() As Char
		<VBFixedArray(14)> Dim 受取人支店名() As Char
		<VBFixedArray(3)> Dim ダミー1() As Char
		<VBFixedArray(0)> Dim 預金種目() As Char
		<VBFixedArray(6)> Dim 口座番号() As Char
		<VBFixedArray(29)> Dim 受取人名() As Char
		<VBFixedArray(9)> Dim 振込金額() As Char
		<VBFixedArray(0)> Dim 新規コード() As Char
		<VBFixedArray(9)> Dim コード1() As Char
		<VBFixedArray(9)> Dim コード2() As Char
		<VBFixedArray(0)> Dim 振込指定区分() As Char
		<VBFixedArray(7)> Dim ダミー2() As Char

		''' <summary>
		''' Same widths as DataRecordInitilize. Data_Set calls this on each fresh local record
		''' before filling it.
		''' </summary>
		Sub Initilize()
			データ区分 = VB.StrDup(1, " ")
			受取人銀行番号 = VB.StrDup(4, " ")
			受取人銀行名 = VB.StrDup(15, " ")
			受取人支店番号 = VB.StrDup(3, " ")
			受取人支店名 = VB.StrDup(15, " ")
			ダミー1 = VB.StrDup(4, " ")
			預金種目 = VB.StrDup(1, " ")
			口座番号 = VB.StrDup(7, " ")
			受取人名 = VB.StrDup(30, " ")
			振込金額 = VB.StrDup(10, " ")
			新規コード = VB.StrDup(1, " ")
			コード1 = VB.StrDup(10, " ")
			コード2 = VB.StrDup(10, " ")
			振込指定区分 = VB.StrDup(1, " ")
			ダミー2 = VB.StrDup(8, " ")
		End Sub

		Public Function ToWriteData() As String
			Dim tmpStr As String = ""
			tmpStr = tmpStr & New String(データ区分)
			tmpStr = tmpStr & New String(受取人銀行番号)
			tmpStr = tmpStr & New String(受取人銀行名)
			tmpStr = tmpStr & New String(受取人支店番号)
			tmpStr = tmpStr & New String(受取人支店名)
			tmpStr = tmpStr & New String(ダミー1)
			tmpStr = tmpStr & New String(預金種目)
			tmpStr = tmpStr & New String(口座番号)
			tmpStr = tmpStr & New String(受取人名)
			tmpStr = tmpStr & New String(振込金額)
			tmpStr = tmpStr & New String(新規コード)
			tmpStr = tmpStr & New String(コード1)
			tmpStr = tmpStr & New String(コード2)
			tmpStr = tmpStr & New String(振込指定区分)
			tmpStr = tmpStr & New String(ダミー2)

			Return tmpStr
		End Function
	End Structure


	''' <summary>
	''' Trailer record, type "8". Widths 1+6+12+101 = 120.
	''' </summary>
	Private Structure FURIKOMI_TRAILER
		<VBFixedArray(0)> Dim データ区分() As Char
		<VBFixedArray(5)> Dim 合計件数() As Char
		<VBFixedArray(11)> Dim 合計金額() As Char
		<VBFixedArray(100)> Dim ダミー() As Char

		Sub Initialize()
			データ区分 = VB.StrDup(1, " ")
			合計件数 = VB.StrDup(6, " ")
			合計金額 = VB.StrDup(12, " ")
			ダミー = VB.StrDup(101, " ")
		End Sub

		Public Function ToWriteData() As String
			Dim tmpStr As String = ""
			tmpStr = tmpStr & New String(データ区分)
			tmpStr = tmpStr & New String(合計件数)
			tmpStr = tmpStr & New String(合計金額)
			tmpStr = tmpStr & New String(ダミー)

			Return tmpStr

		End Function

	End Structure


	''' <summary>
	''' End record, type "9". One type character followed by 119 spaces.
	''' </summary>
	Private Structure FURIKOMI_END
		<VBFixedArray(0)> Dim データ区分() As Char
		<VBFixedArray(118)> Dim ダミー() As Char

		Sub Initialize()
			データ区分 = VB.StrDup(1, " ")
			ダミー = VB.StrDup(119, " ")
		End Sub
		Public Function ToWriteData() As String
			Dim tmpStr As String = ""
			tmpStr = tmpStr & New String(データ区分)
			tmpStr = tmpStr & New String(ダミー)
			Return tmpStr
		End Function
	End Structure

	''' <summary>
	''' The values are the one-digit account-type codes written with CStr, e.g. TOZA_YOKIN gives "2"
	''' and SONOTA_YOKIN gives "9".
	''' </summary>
	Private Enum YOKIN_SYUMOKU
		FUTU_YOKIN = 1
		TOZA_YOKIN = 2
		CHOTIKU_YOKIN = 4
		SONOTA_YOKIN = 9
	End Enum

	''' <summary>
	''' SOGO has the same value, 21, as the type code Header_Set writes as a literal.
	''' </summary>
	Private Enum FURIKOMI_SYUBETU
		KYUYO = 11
		SYOYO = 12
		SOGO = 21
		FURIKAE = 91
	End Enum

	''' <summary>
	''' Blanks every field of the caller's record through ByRef, using the same widths as
	''' FURIKOMI_DATA.Initilize.
	''' </summary>
	Private Sub DataRecordInitilize(ByRef value As FURIKOMI_DATA)

		With value
			.データ区分 = VB.StrDup(1, " ")
			.受取人銀行番号 = VB.StrDup(4, " ")
			.受取人銀行名 = VB.StrDup(15, " ")
			.受取人支店番号 = VB.StrDup(3, " ")
			.受取人支店名 = VB.StrDup(15, " ")
			.ダミー1 = VB.StrDup(4, " ")
			.預金種目 = VB.StrDup(1, " ")
			.口座番号 = VB.StrDup(7, " ")
			.受取人名 = VB.StrDup(30, " ")
			.振込金額 = VB.StrDup(10, " ")
			.新規コード = VB.StrDup(1, " ")
			.コード1 = VB.StrDup(10, " ")
			.コード2 = VB.StrDup(10, " ")
			.振込指定区分 = VB.StrDup(1, " ")
			.ダミー2 = VB.StrDup(8, " ")
		End With

	End Sub

	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		Me.Close()
	End Sub


	''' <summary>
	''' Validates the form, picks the output path, builds all records through Save_Data, then writes
	''' header, data rows, trailer and end in record order.
	''' </summary>
	Private Sub comExecute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comExecute.Click
		ReDim Header_Record(0)
		ReDim Data_Record(0)
		ReDim Trailer_Record(0)
		ReDim End_Record(0)
		Dim Record_num As Short
		Dim Index As Short
		Dim Counter As Short

		'利用者名入力値チェック
		If LenMbcs(txtUserName.Text) <> Len(txtUserName.Text) Then
			' Reached when the Shift_JIS byte count differs from the character count, i.e. some
			' character takes two bytes. "ABC" gives 3 and 3, but one full-width character gives 2
			' bytes against 1 character.
			MsgBox("委託者名称は、全て半角で入力して下さい。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
			With txtUserName
				.SelectionStart = 0
				.SelectionLength = Len(.Text)
				.Focus()
			End With
		ElseIf Not IsNumeric(txtUserCode.Text) Then 
			MsgBox("委託者情報のコードの値が不正です。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
			With txtUserCode
				.SelectionStart = 0
				.SelectionLength = Len(.Text)
				.Focus()
			End With
		ElseIf Trim(txtUserName.Text) = "" Then 
			MsgBox("委託者情報の名称がありません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
			With txtUserName
				.SelectionStart = 0
				.SelectionLength = Len(.Text)
				.Focus()
			End With
		ElseIf Not IsNumeric(txtBankCode.Text) Then 
			MsgBox("取引銀行コードの値が不正です。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
			With txtBankCode
				.SelectionStart = 0
				.SelectionLength = Len(.Text)
				.Focus()
			End With
		ElseIf Len(txtBankCode.Text) < 4 Then 
			' Only a short code is rejected here. A longer one is cut to its first 4 characters by
			' LSet in Header_Set.
			MsgBox("取引銀行コードは4桁で指定してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
			With txtBankCode
				.SelectionStart = 0
				.SelectionLength = Len(.Text)
				.Focus()
			End With
		ElseIf Trim(txtBankName.Text) = "" Then 
			MsgBox("取引銀行名がありません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
			With txtBankName
				.SelectionStart = 0
				.SelectionLength = Len(.Text)
				.Focus()
			End With
		ElseIf Not IsNumeric(txtOfficeCode.Text) Then 
			MsgBox("取引支店コードの値が不正です。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
			With txtOfficeCode
				.SelectionStart = 0
				.SelectionLength = Len(.Text)
				.Focus()
			End With
		ElseIf Len(txtOfficeCode.Text) < 3 Then 
			' As with the bank code, only fewer than 3 characters is refused; extra characters are
			' dropped by LSet.
			MsgBox("取引支店コードは3桁で指定してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
			With txtOfficeCode
				.SelectionStart = 0
				.SelectionLength = Len(.Text)
				.Focus()
			End With
		ElseIf Trim(txtOfficeName.Text) = "" Then 
			MsgBox("取引支店名がありません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
			With txtOfficeName
				.SelectionStart = 0
				.SelectionLength = Len(.Text)
				.Focus()
			End With
		ElseIf Not IsNumeric(txtAccountNum.Text) Then 
			MsgBox("口座番号の値が不正です。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
			With txtAccountNum
				.SelectionStart = 0
				.SelectionLength = Len(.Text)
				.Focus()
			End With
		ElseIf Not IsDate((txtTargetDate.Text)) Then 
			' The text must parse as a date, such as the "4月25日" form that Load builds. Header_Set
			' uses only its month and day.
			MsgBox("振込日の値が不正です。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
			With txtTargetDate
				.SelectionStart = 0
				.SelectionLength = Len(.Text)
				.Focus()
			End With
		Else
			' The last used folder comes from the application's saved settings; the program
			' directory is the default.
			Dim SaveFolder As String = GetSetting(ExeName, "BANK_DATA", "SAVE_FOLDER", My.Application.Info.DirectoryPath)
			SaveFileDialog1.FileName = ""
			SaveFileDialog1.InitialDirectory = SaveFolder
			SaveFileDialog1.Title = "振込データ作成の場所"
			SaveFileDialog1.Filter = "ﾃｷｽﾄﾌｧｲﾙ(*.txt)|*.txt|すべてのﾌｧｲﾙ(*.*)|*.*"

			If SaveFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
				Return
			End If

			If SaveFileDialog1.FileName = "" Then Exit Sub

			' Random mode does not truncate an existing file, so deleting it first stops bytes of
			' an older, longer file from remaining after the end record.
			If System.IO.File.Exists(SaveFileDialog1.FileName) Then
				System.IO.File.Delete(SaveFileDialog1.FileName)
			End If

			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

			lblMessage.Text = "データを作成し保存しています．．．"

			Try

				' Save_Data must fill every record array before writing starts. On False it has
				' already shown its own error message.
				If Save_Data() Then

					Record_num = VB.FreeFile

					' The record length is 120, and the third FilePut argument is the 1-based
					' record number.
					FileOpen(Record_num, SaveFileDialog1.FileName, OpenMode.Random, , , RECORD_SIZE)

					Try
						' Record numbers run: header 1, data rows 2 to N+1, trailer N+2, end N+3.
						' With 3 grid rows the end record is record 6.
						Index = 1
						Dim bW As Byte() = System.Text.Encoding.GetEncoding("Shift_Jis").GetBytes(Header_Record(0).ToWriteData)
						FilePut(Record_num, bW, Index)

						Index = Index + 1

						'data record
                        For Counter = LBound(Data_Record) To UBound(Data_Record) - 1
                            ' The loop stops at UBound-1 because Data_Record's last slot is the
                            ' unfilled spare that Data_Set always adds.
                            Dim bW2 As Byte()
                            Try
                                ' Shift_JIS is used so that half-width characters take one byte
                                ' each. That keeps the encoded record at 120 bytes.
                                bW2 = System.Text.Encoding.GetEncoding("Shift_Jis").GetBytes(Data_Record(Counter).ToWriteData)
                                FilePut(Record_num, bW2, Index)
                                Index = Index + 1
                            Catch ex As Exception
                                ' Any failure encoding or writing this row is reported with its
                                ' 1-based row number in full-width digits; Counter 0 gives "１行目".
                                ' The Return still runs the inner Finally, which closes the file,
                                ' and the outer Finally.
                                Dim m As String = ""
                                m &= StrConv((Counter + 1).ToString, VbStrConv.Wide) & "行目のデータが異常です。" & vbCrLf
                                m &= "振込先口座を確認してください。" & vbCrLf
                                m &= "漢字などが含まれていると振込データを作成することができません。" & vbCrLf
                                m &= "受取人名：" & New String(Data_Record(Counter).受取人名)
                                MessageBox.Show(Me, m, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return
                            End Try
                        Next

                        'Trailer record
                        Dim bW3 As Byte() = System.Text.Encoding.GetEncoding("Shift_Jis").GetBytes(Trailer_Record(0).ToWriteData)
                        ' Trailer and end follow directly after the last data record. Index has
                        ' already been advanced past it.
                        FilePut(Record_num, bW3, Index)

                        Index = Index + 1

                        'end record
                        Dim bW4 As Byte() = System.Text.Encoding.GetEncoding("Shift_Jis").GetBytes(End_Record(0).ToWriteData)
                        FilePut(Record_num, bW4, Index)

						lblMessage.Text = "正常に終了しました。"

					Catch ex As Exception

						' Write errors are only written to the console. The File.Exists check
						' below is the only failure shown to the user.
						Console.Write(ex.Message)

					Finally

						FileClose(Record_num)
					End Try
					' A missing file after the write is reported as a protected-disk problem.
					If System.IO.File.Exists(SaveFileDialog1.FileName) = False Then
						lblMessage.Text = "異常終了しました！！！"
						MessageBox.Show(Me, "ファイルを作成できませんでした。" & vbCr & "ディスクにライトプロテクトがかかっていないか確認して下さい。", "銀行振込データの保存", MessageBoxButtons.OK, MessageBoxIcon.Error)
					End If
				Else

					lblMessage.Text = "異常終了しました！！！"

				End If

			Finally
				' Runs on success, failure and the early Return in the row loop alike.
				Me.Cursor = System.Windows.Forms.Cursors.Default
				' Remembers the chosen file's folder as the next initial directory.
				SaveSetting(ExeName, "BANK_DATA", "SAVE_FOLDER", System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName))
			End Try

		End If

	End Sub

	''' <summary>
	''' Marshals value into unmanaged memory and copies that memory into a byte array. Finally frees
	''' the block even when the copy throws.
	''' </summary>
	Private Function ToBytesByAlloc(ByVal value As Object) As Byte()

		' 構造体の大きさを計算
		Dim size As Integer
		size = System.Runtime.InteropServices.Marshal.SizeOf(value)
		Dim pt As System.IntPtr
		' 必要なメモリを初期化
		pt = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(size)

		Try

			' 構造体からポインタへコピー
			System.Runtime.InteropServices.Marshal.StructureToPtr(value, pt, True)

			' ポインタから配列へコピー
			Dim b(size) As Byte
            System.Runtime.InteropServices.Marshal.Copy(pt, b, 0, size)

			Return b

		Finally

			' 開放
			System.Runtime.InteropServices.Marshal.FreeCoTaskMem(pt)

		End Try

	End Function

	''' <summary>
	''' Fills all four record arrays. It opens the M_振込先 recordset on DB and the bank master
	''' recordset on DB_Bank, and returns False if header or data building fails or anything throws.
	''' It closes both recordsets and the bank connection in every case.
	''' </summary>
	Private Function Save_Data() As Boolean

		Dim Ret_Ground As Boolean
        Dim RS_G, RS_Bank As ADODB.Recordset

		Ret_Ground = True

        Dim sbSQL As New System.Text.StringBuilder

        sbSQL.AppendLine("SELECT")
        sbSQL.AppendLine("  *")
        sbSQL.AppendLine("FROM")
        sbSQL.AppendLine("  M_振込先")

        RS_G = New ADODB.Recordset
        ' A client-side cursor is what allows Data_Set to apply Filter repeatedly to the same open
        ' recordset.
        RS_G.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RS_G.Open(sbSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        Try

        ' The ADO Optimize property builds client-side indexes on the fields Data_Set filters by.
        RS_G.Fields("事業区分").Properties("Optimize").Value = True
        RS_G.Fields("受取人").Properties("Optimize").Value = True

        '銀行マスタを開く
        DB_Bank = New ADODB.Connection
        ' The bank master is a separate Jet database in BankMasterPath, held on the shared DB_Bank
        ' connection.
        DBOpen(DB_Bank, "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                        "Data Source=" & BankMasterPath & "\銀行マスタ.mdb")


        sbSQL = New System.Text.StringBuilder
        sbSQL.AppendLine("SELECT")
        sbSQL.AppendLine("  *")
        sbSQL.AppendLine("FROM")
        sbSQL.AppendLine("  T_銀行マスタ")

        RS_Bank = New ADODB.Recordset
        RS_Bank.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RS_Bank.Open(sbSQL.ToString, DB_Bank, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        RS_Bank.Fields("銀行ID").Properties("Optimize").Value = True


            ' The header is built first. Its failure aborts before any grid row is read.
            If Not Header_Set() Then
                lblMessage.Text = "異常終了しました！！！"
                MessageBox.Show(Me, "ヘッダレコードの作成に失敗しました。", "振込データ作成", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If Not Data_Set(RS_G, RS_Bank) Then
                lblMessage.Text = "異常終了しました！！！"
                MessageBox.Show(Me, "データレコードの作成に失敗しました。", "振込データ作成", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' The count and total come from this form's labels, which Load copied from
            ' frmMon_Bank_1; they are not recomputed from Data_Record. For example, a count of
            ' "25" becomes "000025", and a total of "1234" becomes "000000001234".
            Trailer_Record(0).Initialize()
            With Trailer_Record(0)
                .データ区分 = LSet("8", .データ区分.Length)
                .合計件数 = LSet(VB6.Format(lblCount.Text, "000000"), .合計件数.Length)
                '1円振込対応            
                .合計金額 = LSet(VB6.Format(lblTotalPrice.Text, "000000000000"), .合計金額.Length)
                .ダミー = LSet(" ", .ダミー.Length)
            End With

            End_Record(0).Initialize()
            With End_Record(0)
                ' The end record is only the type character "9" followed by spaces.
                .データ区分 = LSet("9", .データ区分.Length)
                .ダミー = LSet(" ", .ダミー.Length)
            End With

        Catch ex As Exception
            ' Any exception, including one from opening the bank master, is shown to the user and
            ' turns the result into False.
            lblMessage.Text = "異常終了しました。"
            MessageBox.Show(Me, ex.Message, "振込データ作成", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Ret_Ground = False
        Finally
            ' RS_G is opened before the Try, so it is closed without a check. The bank objects are
            ' closed only if they reached the open state.
            RS_G.Close()
            If RS_Bank IsNot Nothing AndAlso RS_Bank.State = ADODB.ObjectStateEnum.adStateOpen Then RS_Bank.Close()
            If DB_Bank IsNot Nothing AndAlso DB_Bank.State = ADODB.ObjectStateEnum.adStateOpen Then DB_Bank.Close()
        End Try

        Return Ret_Ground

    End Function

    ''' <summary>
    ''' Fills Header_Record(0) from the text boxes. A conversion error returns False through the
    ''' Catch.
    ''' </summary>
    Private Function Header_Set() As Boolean

        Dim HC As Long
        Dim TD As Date
        Dim TAN As Long

        Header_Set = True

        Try

            Header_Record(0).Initialize()

            With Header_Record(0)

                ' CLng and CDate throw on text that slipped past the checks in comExecute_Click,
                ' which lands in the Catch.
                HC = CLng(txtUserCode.Text)
                TD = CDate(txtTargetDate.Text)
                TAN = CLng(txtAccountNum.Text)


                .データ区分 = "1"
                .種別コード = "21"
                .コード区分 = "0"
                ' Zero-padded to 10 digits, e.g. 123 becomes "0000000123".
                .委託者コード = LSet(HC.ToString("0000000000"), .委託者コード.Length)

                If txtUserName.Text = "" Then
                    .委託者名 = LSet(" ", .委託者名.Length)
                Else
                    .委託者名 = LSet(txtUserName.Text, .委託者名.Length)
                End If

                ' Month and day as MMDD; 4月25日 gives "0425". The year is not written.
                .振込指定日 = LSet(TD.Month.ToString("00") & TD.Day.ToString("00"), .振込指定日.Length)
                .委託者取引銀行コード = LSet(txtBankCode.Text, .委託者取引銀行コード.Length)
                ' The bank and branch name fields are written as spaces. The name text boxes are
                ' only checked for content and stored in the INI.
                .委託者取引銀行名 = LSet(" ", .委託者取引銀行名.Length)
                .委託者取引支店コード = LSet(txtOfficeCode.Text, .委託者取引支店コード.Length)
                .委託者取引支店名 = LSet(" ", .委託者取引支店名.Length)
                ' Option buttons 0, 1 and 2 map to codes "1", "2" and "4".
                If optAccountType(0).Checked Then
                    .預金種目 = CStr(YOKIN_SYUMOKU.FUTU_YOKIN)
                ElseIf optAccountType(1).Checked Then
                    .預金種目 = CStr(YOKIN_SYUMOKU.TOZA_YOKIN)
                ElseIf optAccountType(2).Checked Then
                    .預金種目 = CStr(YOKIN_SYUMOKU.CHOTIKU_YOKIN)
                Else
                    ' With no option checked, the field stays a space and the result is False, but
                    ' the remaining fields are still filled.
                    Header_Set = False
                End If
                ' Seven digits, e.g. 1234 becomes "0001234". Longer numbers keep only their
                ' leftmost 7 characters after LSet.
                .口座番号 = LSet(TAN.ToString("0000000"), .口座番号.Length)
                .ダミー = LSet(" ", .ダミー.Length)

            End With

        Catch
            Header_Set = False
        End Try

	End Function

	''' <summary>
	''' Builds one data record per row of frmMon_Bank_1's grid. Each row is matched by receiver name
	''' (and by business type when OptionKeiriKubun is checked) against RS_G, whose フリガナ, converted
	''' to half-width, becomes the receiver name. Problems are logged to GinkoLog.txt and make the
	''' result False, but the loop continues so that every problem row is listed.
	''' </summary>
	Private Function Data_Set(ByRef RS_G As ADODB.Recordset, ByRef RS_F As ADODB.Recordset) As Boolean

		Dim FNo As Short
		Dim Counter As Integer
		Dim tmpText As String
		Dim ShellResult As Integer

		FNo = FreeFile
		' Output mode recreates the log, so it holds only this run's errors.
		FileOpen(FNo, My.Application.Info.DirectoryPath & "\GinkoLog.txt", OpenMode.Output)

		Data_Set = True

		' Restarts filling at slot 0 of the array that comExecute_Click re-dimensioned to one
		' element.
		DataCount = 0
		Dim datarow As DataGridViewRow

		Try

			' Cell indexes used below: 0 and 1 appear in messages, 2 is account type, 3 account
			' number, 4 receiver, 6 or 11 amount, 8 and 9 bank and branch numbers, 12 and 13 bank
			' and branch names.
			For Each datarow In frmMon_Bank_1.grdFurikomiList.Rows
				Try

					' The structure is a value type. Initilize blanks this iteration's copy, which
					' is later copied into the array.
					Dim tmpData As FURIKOMI_DATA
					tmpData.Initilize()
                    If frmMon_Bank_1.OptionKeiriKubun.Checked = False Then
                        ' Single quotes in the name are doubled for the filter string, so A'B
                        ' becomes '受取人='A''B''.
                        RS_G.Filter = "受取人='" & datarow.Cells(4).Value.ToString.Trim.Replace("'", "''") & "'"
                    Else
                        RS_G.Filter = "受取人='" & datarow.Cells(4).Value.ToString.Trim.Replace("'", "''") & "' AND 事業区分=" & VB6.GetItemData(frmMon_Bank_1.cmbKeiriType, frmMon_Bank_1.cmbKeiriType.SelectedIndex)
                    End If

                    ' EOF right after setting Filter means no M_振込先 row matched. Otherwise the
                    ' first match supplies the fields.
                    If RS_G.EOF = False Then

                        '銀行データ
                        RS_F.Filter = "銀行ID=" & RS_G.Fields("銀行コード").Value.ToString

                        With tmpData
                            .データ区分 = "2"

                            '受取人銀行番号
                            Counter = CInt(datarow.Cells(8).Value)
                            ' Bank number padded to four digits; 5 becomes "0005".
                            tmpText = Counter.ToString("0000")
                            .受取人銀行番号 = LSet(tmpText, .受取人銀行番号.Length)

                            '受取人銀行名
                            .受取人銀行名 = LSet(datarow.Cells(12).Value.ToString, .受取人銀行名.Length)

                            '受取人支店番号
                            Counter = CInt(datarow.Cells(9).Value)
                            ' Branch number padded to three digits; 7 becomes "007".
                            tmpText = Counter.ToString("000")
                            .受取人支店番号 = LSet(tmpText, .受取人支店番号.Length)

                            '受取人支店名
                            .受取人支店名 = LSet(datarow.Cells(13).Value.ToString, .受取人支店名.Length)

                            '預金種目
                            If datarow.Cells(2).Value = enumBankAccount.BANK_ACCOUNT_FUTU Then
                                ' Ordinary and current accounts map to "1" and "2". Any other grid
                                ' value is written as "9".
                                .預金種目 = CStr(YOKIN_SYUMOKU.FUTU_YOKIN)
                            ElseIf datarow.Cells(2).Value = enumBankAccount.BANK_ACCOUNT_TOZA Then
                                .預金種目 = CStr(YOKIN_SYUMOKU.TOZA_YOKIN)
                            Else
                                .預金種目 = CStr(YOKIN_SYUMOKU.SONOTA_YOKIN)
                            End If

                            '口座番号
                            Dim YKNo As Long = CLng(datarow.Cells(3).Value)

                            ' The account number gets the same seven-digit padding as in the
                            ' header, e.g. 98765 becomes "0098765".
                            .口座番号 = LSet(YKNo.ToString("0000000"), .口座番号.Length)

                            '受取人名
                            .受取人名 = LSet(StrConv(RS_G.Fields("フリガナ").Value.ToString.Trim, VbStrConv.Narrow), .受取人名.Length)

                            '振込金額
                            If BankCommitType = 0 Then
                                ' BankCommitType picks the amount column here and the matching
                                ' total label in Load, so the record amounts and the trailer total
                                ' come from the same source.
                                Dim TF As Decimal = datarow.Cells(6).Value
                                .振込金額 = LSet(TF.ToString("0000000000"), .振込金額.Length)
                            Else
                                '1円振込対応
                                Dim TF As Decimal = datarow.Cells(11).Value
                                .振込金額 = LSet(TF.ToString("0000000000"), .振込金額.Length)
                            End If

                            .新規コード = "0"
                            ' Both code fields are filled with ten "0" characters.
                            .コード1 = LSet(StrDup(.コード1.Length, "0"), .コード1.Length)
                            .コード2 = LSet(StrDup(.コード2.Length, "0"), .コード2.Length)
                            .振込指定区分 = " "

                            'チェック 不足
                            'サンプルを見たが、ほとんど初期値のまま。

                            If Len(Trim(New String(.受取人銀行番号))) = 0 Then
                                PrintLine(FNo, "ERROR    " & datarow.Cells(0).Value & "の銀行番号が設定されていません。")
                                Data_Set = False
                            End If

                            If Len(Trim(New String(.受取人支店番号))) = 0 Then
                                PrintLine(FNo, "ERROR    " & datarow.Cells(0).Value & " " & datarow.Cells(1).Value & "の支店番号が設定されていません。")
                                Data_Set = False
                            End If

                            ' An empty フリガナ leaves the name all spaces, which Trim reduces to
                            ' length 0.
                            If Len(Trim(New String(.受取人名))) < 1 Then
                                PrintLine(FNo, "ERROR    " & datarow.Cells(4).Value & "のフリガナが設定されていません。")
                                Data_Set = False
                            End If

                        End With

                    Else
                        'データなし
                        PrintLine(FNo, "ERROR    " & datarow.Cells(0).Value & datarow.Cells(1).Value & "の振込先データが見つかりませんでした｡ ")
                        ' An unmatched row is still appended below as a blank record, but the
                        ' False result stops the file from being written.
                        Data_Set = False
                    End If

                    ' Copies the record into the free slot, then grows the array by one. This
                    ' leaves the spare slot that comExecute_Click's loop skips.
                    Data_Record(DataCount) = tmpData
                    DataCount = DataCount + 1
                    ReDim Preserve Data_Record(DataCount)

                Catch ex As Exception
                    ' A row that throws is not appended, and the result becomes False.
                    Data_Set = False
                    Console.Write(ex.Message)
                End Try

            Next

            ' FileClose with no arguments closes every file opened with FileOpen. The output file
            ' is opened only after Save_Data returns, so it is not among them.
            FileClose()

            Dim chkStr As String = ""
            ' The log has content only when some row was written to it. In that case the log is
            ' opened with the command that ExecuteExt returns, passed to Shell.
            If FileLen(My.Application.Info.DirectoryPath & "\GinkoLog.txt") > 0 Then
                If Err.Number <> 53 Then

                    chkStr = ExecuteExt("GinkoLog.txt", My.Application.Info.DirectoryPath)
                    'データがある場合のみ
                    ShellResult = Shell(chkStr & My.Application.Info.DirectoryPath & "\GinkoLog.txt", AppWinStyle.NormalFocus)
                Else
                    MsgBox("エラー記録 " & chkStr & My.Application.Info.DirectoryPath & "\GinkoLog.txt のオープンに失敗しました。" & vbCr & _
                    "手動で開いて内容を確認してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)

                End If
            End If


        Catch ex As Exception
            ' Makes sure the log is closed when the loop itself throws.
            FileClose()
            Data_Set = False
            Console.Write(ex.Message)
        End Try

	End Function

	''' <summary>
	''' Fills the form from Zaimu.INI and copies the count and total from frmMon_Bank_1.
	''' </summary>
	Private Sub frmMon_Bank_4_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim buf As String
        Dim BankData_Folder As String = ""
		Dim sBuff As String

		Dim ret As Short

		buf = ModuleZaimu.Data_Folder & "\Zaimu.INI"
		'銀行情報クリア
		ClearText()

		'See ModuleZaimu
		'Zaimu.INIの位置の確認
		'データがフォルダが作成されていてないとエラーとなる
        If frmMon_Bank_1.OptionAllKeiri.Checked Then
            ' An empty suffix means all accounting types share the plain "BANK_DATA" section.
            KeiriType = ""
        Else
            ' The selected type's item data becomes the suffix, so a type of 2 reads section
            ' "BANK_DATA2".
            KeiriType = VB6.GetItemData(frmMon_Bank_1.cmbKeiriType, frmMon_Bank_1.cmbKeiriType.SelectedIndex)
        End If

        ret = GetiniFile("BANK_DATA" & KeiriType, "USER_CODE", buf, BankData_Folder)
		txtUserCode.Text = BankData_Folder
        ret = GetiniFile("BANK_DATA" & KeiriType, "USER_NAME", buf, BankData_Folder)
		txtUserName.Text = BankData_Folder
        ret = GetiniFile("BANK_DATA" & KeiriType, "BANK_NAME", buf, BankData_Folder)
		txtBankName.Text = BankData_Folder
        ret = GetiniFile("BANK_DATA" & KeiriType, "BANK_CODE", buf, BankData_Folder)
		txtBankCode.Text = BankData_Folder
        ret = GetiniFile("BANK_DATA" & KeiriType, "OFFICE_CODE", buf, BankData_Folder)
		txtOfficeCode.Text = BankData_Folder
        ret = GetiniFile("BANK_DATA" & KeiriType, "OFFICE_NAME", buf, BankData_Folder)
		txtOfficeName.Text = BankData_Folder

        ret = GetiniFile("BANK_DATA" & KeiriType, "ACCOUNT_TYPE", buf, BankData_Folder)
		sBuff = BankData_Folder
		If IsNumeric(sBuff) Then
			' The INI stores the index of the checked option button. A non-numeric value falls
			' back to button 0.
			optAccountType(CShort(sBuff)).Checked = True
		Else
			optAccountType(0).Checked = True
		End If

        ret = GetiniFile("BANK_DATA" & KeiriType, "ACCOUNT_NUM", buf, BankData_Folder)
		txtAccountNum.Text = BankData_Folder

        ret = GetiniFile("BANK_DATA" & KeiriType, "TARGET_DATE", buf, BankData_Folder)
		sBuff = BankData_Folder
		' Only the day is stored. Testing it inside January accepts days 1 to 31.
		If IsDate("2000/1/" & sBuff) Then
			' Combined with OperateMonth, e.g. month 4 and day 25 give "4月25日". A day the month
			' lacks then fails the date check in comExecute_Click.
			txtTargetDate.Text = OperateMonth & "月" & sBuff & "日"
		Else
			txtTargetDate.Text = OperateMonth & "月1日"
		End If

		lblCount.Text = frmMon_Bank_1.lblCount.Text
		' Same BankCommitType choice as Data_Set's amount column, so the trailer total matches the
		' records.
		If BankCommitType = 0 Then
			lblTotalPrice.Text = frmMon_Bank_1.lblTotal.Text
		Else
			lblTotalPrice.Text = frmMon_Bank_1.LabelFurikomiTotal.Text
		End If
		lblMessage.Text = "内容を確認して実行ボタンを押してください。"

		TargetForm = Me
		TargetForm = Nothing
	End Sub

	Private Sub ClearText()
		txtUserCode.Text = ""
		txtUserName.Text = ""
		txtBankName.Text = ""
		txtBankCode.Text = ""
		txtOfficeCode.Text = ""
		txtAccountNum.Text = ""
		txtTargetDate.Text = ""

		lblCount.Text = ""
		lblTotalPrice.Text = ""
	End Sub

	''' <summary>
	''' Writes every bank field back to the same INI section Load read, whatever the close reason.
	''' </summary>
	Private Sub frmMon_Bank_4_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		Dim I As Integer
		Dim Buf As String
		Dim StrBuff As String
		Dim Ret As Integer

		Buf = ModuleZaimu.Data_Folder & "\Zaimu.INI"
		StrBuff = txtUserCode.Text
		Ret = PutiniFile("BANK_DATA" & KeiriType, "USER_CODE", Buf, StrBuff)
		StrBuff = txtUserName.Text
		Ret = PutiniFile("BANK_DATA" & KeiriType, "USER_NAME", Buf, StrBuff)
		StrBuff = txtBankName.Text
		Ret = PutiniFile("BANK_DATA" & KeiriType, "BANK_NAME", Buf, StrBuff)
		StrBuff = txtBankCode.Text
		Ret = PutiniFile("BANK_DATA" & KeiriType, "BANK_CODE", Buf, StrBuff)
		StrBuff = txtOfficeCode.Text
		Ret = PutiniFile("BANK_DATA" & KeiriType, "OFFICE_CODE", Buf, StrBuff)
		StrBuff = txtOfficeName.Text
		Ret = PutiniFile("BANK_DATA" & KeiriType, "OFFICE_NAME", Buf, StrBuff)

		For I = 0 To 2
			If optAccountType(I).Checked Then
				Exit For
			End If
		Next 

		StrBuff = CStr(I)
		Ret = PutiniFile("BANK_DATA" & KeiriType, "ACCOUNT_TYPE", Buf, StrBuff)
		StrBuff = txtAccountNum.Text
		Ret = PutiniFile("BANK_DATA" & KeiriType, "ACCOUNT_NUM", Buf, StrBuff)

		If IsDate((txtTargetDate.Text)) Then
			' Only the day is saved. Load rebuilds the date with the current OperateMonth.
			StrBuff = CStr(CDate(txtTargetDate.Text).Day)
			Ret = PutiniFile("BANK_DATA" & KeiriType, "TARGET_DATE", Buf, StrBuff)
		End If


		eventArgs.Cancel = Cancel
	End Sub

	''' <summary>
	''' Enter moves focus to the next control through a Tab keystroke and is itself swallowed.
	''' </summary>
	Private Sub optAccountType_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles optAccountType.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = optAccountType.GetIndex(eventSender)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtAccountNum_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAccountNum.Enter
		With txtAccountNum
			.SelectionStart = 0
			.SelectionLength = Len(.Text)
		End With
	End Sub

	Private Sub txtAccountNum_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAccountNum.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		' Accepts digits (48 to 57), backspace (8) and period (46). Any other key is replaced by 0
		' and marked handled.
		If Not (48 <= KeyAscii And KeyAscii <= 57 Or KeyAscii = 8 Or KeyAscii = 46) Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtBankCode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBankCode.Enter
		With txtBankCode
			.SelectionStart = 0
			.SelectionLength = Len(.Text)
		End With
	End Sub

	Private Sub txtBankCode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBankCode.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		If Not (48 <= KeyAscii And KeyAscii <= 57 Or KeyAscii = 8 Or KeyAscii = 46) Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtBankName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBankName.Enter
		With txtBankName
			.SelectionStart = 0
			.SelectionLength = Len(.Text)
		End With
	End Sub

	Private Sub txtBankName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBankName.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtOfficeCode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOfficeCode.Enter
		With txtOfficeCode
			.SelectionStart = 0
			.SelectionLength = Len(.Text)
		End With
	End Sub

	Private Sub txtOfficeCode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOfficeCode.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		If Not (48 <= KeyAscii And KeyAscii <= 57 Or KeyAscii = 8 Or KeyAscii = 46) Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtOfficeName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOfficeName.Enter
		With txtOfficeName
			.SelectionStart = 0
			.SelectionLength = Len(.Text)
		End With
	End Sub

	Private Sub txtOfficeName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOfficeName.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtTargetDate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTargetDate.Enter
		With txtTargetDate
			.SelectionStart = 0
			.SelectionLength = Len(.Text)
		End With
	End Sub

	Private Sub txtTargetDate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTargetDate.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtUserCode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtUserCode.Enter
		With txtUserCode
			.SelectionStart = 0
			.SelectionLength = Len(.Text)
		End With
	End Sub

	Private Sub txtUserCode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtUserCode.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		If Not (48 <= KeyAscii And KeyAscii <= 57 Or KeyAscii = 8 Or KeyAscii = 46) Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtUserName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtUserName.Enter
		With txtUserName
			.SelectionStart = 0
			.SelectionLength = Len(.Text)
		End With
	End Sub

	Private Sub txtUserName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtUserName.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' Returns the Shift_JIS byte length. It equals the character count only when every character
	''' is single-byte.
	''' </summary>
	Private Function LenMbcs(ByVal str_Renamed As String) As Object
            LenMbcs = System.Text.Encoding.GetEncoding("Shift_Jis").GetBytes(str_Renamed).Length
	End Function
End Class
