' Saves the payable account entered on the form into M_科目 and makes sure that M_科目金額 has a row for
' it. It returns False when the input is rejected. The code is checked for digits first, then for
' duplicates in DB and, for a new entry with CopyFlag set, in the database at TempMdbName. A new
' entry gets a fresh row keyed by MaxID, while an edit rewrites the row chosen by the 固定コード label.
' MaxID is then reloaded from the saved row, so the amount step and the copy step use the same
' 固定コード before the form is reset and the list is reloaded.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports VBRUN = Microsoft.VisualBasic.Compatibility.VB6.Support
Imports VBReport7.Document
Imports VBReport7.Xls.Report
Imports VBReport7.Xlsx.Report
Imports VBReport7.Viewer
Imports System.Text
Imports System.Linq
Partial Friend Class frmEnt_MibaraiYokin
	Inherits System.Windows.Forms.Form

	'070416 0-(20)
	Private Function Save_Mibarai() As Boolean
		
		Dim ret As Boolean
		Dim rs As Recordset
		Dim RS2 As Recordset
		Dim b2 As Integer
		Dim strMsg As String
		Dim sql As StringBuilder
		
		' ret only becomes False on an early return after a rejected input, so a blank name, a
		' finished save or an edit all return True.
		ret = True
		
		' With a blank name nothing is written, and the method falls straight through to the
		' cancel and reload calls at the end.
		If Trim(Me.txtMibaraiKamoku.Text) <> "" Then '070423
			
			' All three tests are needed. For example, "12.5" passes IsNumeric but fails the Like
			' pattern, "12345" fails the length test, and an empty string fails IsNumeric. Later
			' queries put this text into SQL without quotes and rely on it being digits only.
			If Not IsNumeric(Me.txtMibaraiCode.Text) OrElse Len(Me.txtMibaraiCode.Text) > 4 OrElse Me.txtMibaraiCode.Text Like "*[!0-9]*" Then
				MsgBox("科目コードは４桁までの数字で入力してください．")
				With Me.txtMibaraiCode
					.Focus()
					.SelectionStart = 0
					.SelectionLength = Len(.Text)
				End With
				ret = False
				Me.txtMibaraiCode.Focus()
				Return ret
			End If
			
			sql = New StringBuilder
			
			sql.AppendLine("SELECT")
			sql.AppendLine("  *")
			sql.AppendLine("FROM")
			sql.AppendLine("  M_科目")
			sql.AppendLine("WHERE")
			'金庫では事業区分はないので，すでに存在している科目コードを判別するためには事業区分を
			'持っていては思い通りに行かない
			sql.AppendLine("  事業区分 = " & BusinessType)
			' When editing, the query narrows to the row being edited, so the field writes below
			' land on that row. For a new entry it returns every row of the business type and only
			' serves as the target for AddNew.
			If EditNew = False Then 
				sql.AppendLine("  AND 固定コード = " & Me._lblKoteiCode_0.Text)
			End If
			rs = New Recordset
			' A dynamic cursor with a pessimistic lock is opened here because this recordset is
			' later written through AddNew/Update.
			rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
			Try
				If EditNew = True Then 
					'新規追加
					sql = New StringBuilder
					sql.AppendLine("SELECT")
					sql.AppendLine("  科目コード")
					sql.AppendLine("FROM")
					sql.AppendLine("  M_科目")
					sql.AppendLine("WHERE")
					sql.AppendLine("  科目コード = " & Me.txtMibaraiCode.Text)
					sql.AppendLine("  AND 事業区分 = " & BusinessType)
					RS2 = New Recordset
					RS2.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
					Try
						' Any existing row with the same code in the same business type blocks a
						' new entry. The Finally block still closes RS2 on this early return.
						If Not RS2.EOF Then
							MsgBox("科目コード " & Me.txtMibaraiCode.Text & " はすでに使われているため登録できません．", MsgBoxStyle.OkOnly, "登録エラー")
							ret = False
							Me.txtMibaraiCode.Focus()
							Return ret '登録できない
						End If
					Finally
						RS2.Close()
					End Try
					
					'２０１１．１２．２２
					If CopyFlag = True Then 
						' When CopyFlag is set, the code must also be free in the database at
						' TempMdbName, which is opened on its own connection.
						Dim DB_TEMP As Connection
						DB_TEMP = New Connection
						DBOpen(DB_TEMP, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)
						
						sql = New StringBuilder
						sql.AppendLine("SELECT")
						sql.AppendLine("  *")
						sql.AppendLine("FROM")
						sql.AppendLine("  M_科目")
						sql.AppendLine("WHERE")
						sql.AppendLine("  科目コード = " & Me.txtMibaraiCode.Text)
						sql.AppendLine("  AND 事業区分 = " & BusinessType)
						
						Dim rs_new As Recordset
						rs_new = New Recordset
						rs_new.Open(sql.ToString, DB_TEMP, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
						Try
							' The entry is rejected whenever the code exists there. The detailed
							' message, which shows that row's 固定コード and 科目名, appears only when
							' NextFlag is True.
							If Not rs_new.EOF Then
								If NextFlag Then 
									strMsg = ""
									If Len(Me.txtMibaraiKamoku.Text) < 10 Then 
										For b2 = Len(Me.txtMibaraiKamoku.Text) To 10
											strMsg = strMsg & "  "
										Next b2
									End If
									MsgBox("新年度" & "(" & NextYear & "年度)で科目コード " & Me.txtMibaraiCode.Text & " はすでに使われているため登録できません．" & Chr(13) & Chr(13) & "【新年度(" & NextYear & ")】" & Chr(13) & "固定コード：" & rs_new.Fields("固定コード").Value & Chr(13) & "科目名：" & rs_new.Fields("科目名").Value, MsgBoxStyle.OkOnly, "登録エラー")
								End If
								
								Me.txtMibaraiCode.Focus()
								ret = False
								Return ret '登録できない
							End If
						Finally
							' The recordset and the extra connection are both closed here,
							' including on the early return above.
							rs_new.Close()
							DB_TEMP.Close()
						End Try
					End If
					'==========================================================================
					rs.AddNew()
					
					' The new row takes its ID from GetMaxID, and both 固定コード and 表示コード take the
					' current MaxID.
					rs.Fields("ID").Value = GetMaxID("M_科目", "ID")
					
					rs.Fields("固定コード").Value = MaxID '//90/11/08
					rs.Fields("表示コード").Value = MaxID '//90/11/08
				Else 
					'更新
					'科目をコードのキーとする
					sql = New StringBuilder
					sql.AppendLine("SELECT")
					sql.AppendLine("  科目コード")
					sql.AppendLine("FROM")
					sql.AppendLine("  M_科目")
					sql.AppendLine("WHERE")
					sql.AppendLine("  科目コード = " & Me.txtMibaraiCode.Text)
					' Excluding the row's own 固定コード lets an edit keep its code. For example,
					' editing 固定コード 15 with code 2100 is refused only if some other row, such as
					' 固定コード 20, already uses 2100.
					sql.AppendLine("  AND 固定コード <> " & Me._lblKoteiCode_0.Text)
					' 09/04/21 依頼番号:000006 科目と現金取引の事業区分条件
					sql.AppendLine("  AND 事業区分 = " & BusinessType)
					
					RS2 = New Recordset
					RS2.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
					Try
						If Not RS2.EOF Then
							MsgBox("科目コード " & Me.txtMibaraiCode.Text & " はすでに使われているため登録できません．", MsgBoxStyle.OkOnly, "登録エラー") '第２登録？？？？？？？？
							Me.txtMibaraiCode.Focus()
							ret = False
							Return ret '登録できない
						End If
					Finally
						RS2.Close()
					End Try
				End If
				
				' From here on the writes are shared by the new and edit paths. The constant
				' fields fix this row as a credit-side payable account under KAMOKU_FUSAI_MIBARAI.
				rs.Fields("科目コード").Value = Me.txtMibaraiCode.Text
				rs.Fields("科目名").Value = Trim(Me.txtMibaraiKamoku.Text)
				rs.Fields("フリガナ").Value = Trim(Me.txtKana.Text)
				rs.Fields("印刷科目名").Value = Trim(Me.txtMibaraiKamoku.Text)
				rs.Fields("種別").Value = ParentType + 1
				rs.Fields("事業区分").Value = BusinessType
				rs.Fields("印刷科目").Value = 0
				rs.Fields("表示区分").Value = 9
				rs.Fields("処理区分").Value = - 1
				rs.Fields("借貸区分").Value = ClassKamoku.KariKasi.Kasikata
				
				' Only the Honsoku and Kanitsu cases take the value from the combo, and both copy
				' the selected item's Data into all three tax fields. Any other case, or a combo
				' with no selection (SelectedIndex -1), stores 0 in all three.
				Select Case SelectedTaxCode
					Case ETaxType.AllClass
						rs.Fields("消費税区分").Value = 0 '071019
						rs.Fields("本則消費税区分").Value = 0 '071019
						rs.Fields("簡易消費税区分").Value = 0 '071019
					Case ETaxType.HonsokuClass
						With Me.cmbTaxType
							If .SelectedIndex >= 0 Then 
								'070420 0-(19)
								rs.Fields("消費税区分").Value = CType(.Items(.SelectedIndex), ModuleComboBox.ComboItem).Data
								rs.Fields("本則消費税区分").Value = CType(.Items(.SelectedIndex), ModuleComboBox.ComboItem).Data
								rs.Fields("簡易消費税区分").Value = CType(.Items(.SelectedIndex), ModuleComboBox.ComboItem).Data
							Else 
								rs.Fields("消費税区分").Value = 0 '071019
								rs.Fields("本則消費税区分").Value = 0 '071019
								rs.Fields("簡易消費税区分").Value = 0 '071019
							End If
						End With
					Case ETaxType.KanitsuClass
						With Me.cmbTaxType
							If .SelectedIndex >= 0 Then 
								'070420 0-(19)
								rs.Fields("消費税区分").Value = CType(.Items(.SelectedIndex), ModuleComboBox.ComboItem).Data
								rs.Fields("本則消費税区分").Value = CType(.Items(.SelectedIndex), ModuleComboBox.ComboItem).Data
								rs.Fields("簡易消費税区分").Value = CType(.Items(.SelectedIndex), ModuleComboBox.ComboItem).Data
							Else 
								rs.Fields("消費税区分").Value = 0 '071019
								rs.Fields("本則消費税区分").Value = 0 '071019
								rs.Fields("簡易消費税区分").Value = 0 '071019
							End If
						End With
					Case Else
						rs.Fields("消費税区分").Value = 0 '071019
						rs.Fields("本則消費税区分").Value = 0 '071019
						rs.Fields("簡易消費税区分").Value = 0 '071019
				End Select
				
				rs.Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI
				rs.Fields("分類コード").Value = 0
				rs.Fields("使用").Value = True
				rs.Fields("親レコード").Value = False
				' Reading 固定コード back means that, after an edit, MaxID holds the edited row's key,
				' which the M_科目金額 step below relies on.
				MaxID = rs.Fields("固定コード").Value
				rs.Fields("基準科目").Value = 0
				rs.Fields("就労フラグ1").Value = 0 'Add End 2009/05/15
				rs.Fields("就労フラグ2").Value = 0
				rs.Update()
			Finally
				rs.Close()
			End Try
			'**********************************************************************************************
			'未収科目・前期繰越金額
			'**********************************************************************************************
			
			sql = New StringBuilder
			sql.AppendLine("SELECT")
			sql.AppendLine("  *")
			sql.AppendLine("FROM")
			sql.AppendLine("  M_科目金額")
			sql.AppendLine("WHERE")
			sql.AppendLine("  事業区分 = " & BusinessType)
			
			rs = New Recordset
			rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
			Try
				' Find is a find-or-add on 固定コード. An existing amount row is left untouched, so an
				' edit never creates a duplicate. A missing row is created with only ID, 固定コード and
				' 事業区分.
				rs.Find("固定コード = " & MaxID)
				
				If rs.EOF = True Then 
					'新規追加
					Call rs.AddNew()
					rs.Fields("ID").Value = GetMaxID("M_科目金額", "ID")
					
					rs.Fields("固定コード").Value = MaxID
					rs.Fields("事業区分").Value = BusinessType
					rs.Update()
				End If
			Finally
				rs.Close()
			End Try
			
			' Only new entries are copied to the database at TempMdbName. Edits are written to DB
			' alone.
			If EditNew = True Then 
				'2011/12/22
				If CopyFlag = True Then 
					'【処】新年度に科目情報及び科目金額情報を追加する
					Dim DB_TEMP As Connection
					DB_TEMP = New Connection
					DBOpen(DB_TEMP, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)
					sql = New StringBuilder
					sql.AppendLine("SELECT")
					sql.AppendLine("  *")
					sql.AppendLine("FROM")
					sql.AppendLine("  M_科目")
					sql.AppendLine("WHERE")
					sql.AppendLine("  事業区分 = " & BusinessType)
					rs = New Recordset
					rs.Open(sql.ToString, DB_TEMP, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
					Try
						' The copied row reuses MaxID as 固定コード, so both databases share the key.
						' Its tax fields are always 0, whatever the combo shows.
						Call rs.AddNew()
						rs.Fields("ID").Value = GetMaxID("M_科目", "ID")
						
						rs.Fields("固定コード").Value = MaxID
						rs.Fields("科目コード").Value = Me.txtMibaraiCode.Text
						rs.Fields("表示コード").Value = MaxID
						rs.Fields("フリガナ").Value = Trim(Me.txtKana.Text)
						rs.Fields("科目名").Value = Trim(Me.txtMibaraiKamoku.Text)
						rs.Fields("印刷科目名").Value = Trim(Me.txtMibaraiKamoku.Text)
						rs.Fields("種別").Value = ParentType + 1
						rs.Fields("事業区分").Value = BusinessType
						rs.Fields("印刷科目").Value = 0
						rs.Fields("表示区分").Value = 9
						rs.Fields("処理区分").Value = - 1
						rs.Fields("借貸区分").Value = ClassKamoku.KariKasi.Kasikata
						rs.Fields("消費税区分").Value = 0
						rs.Fields("本則消費税区分").Value = 0
						rs.Fields("簡易消費税区分").Value = 0
						rs.Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI
						rs.Fields("分類コード").Value = 0
						rs.Fields("使用").Value = True
						rs.Fields("親レコード").Value = False
						rs.Fields("基準科目").Value = 0
						rs.Fields("就労フラグ1").Value = 0
						rs.Fields("就労フラグ2").Value = 0
						rs.Update()
					Finally
						rs.Close()
					End Try
					
					sql = New StringBuilder
					
					sql.AppendLine("SELECT")
					sql.AppendLine("  *")
					sql.AppendLine("FROM")
					sql.AppendLine("  M_科目金額")
					sql.AppendLine("WHERE")
					sql.AppendLine("  事業区分=" & BusinessType)
					
					rs = New Recordset
					rs.Open(sql.ToString, DB_TEMP, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
					
					Try
						' This is the same find-or-add on M_科目金額, run against the second database.
						' The connection is closed only after this second recordset.
						rs.Find("固定コード = " & MaxID)
						
						If rs.EOF = True Then 
							'新規追加
							Call rs.AddNew()
							rs.Fields("ID").Value = GetMaxID("M_科目金額", "ID")
							
							rs.Fields("固定コード").Value = MaxID
							rs.Fields("事業区分").Value = BusinessType
							rs.Update()
						End If
					Finally
						rs.Close()
						DB_TEMP.Close()
					End Try
					
					MsgBox("今年度・新年度(" & NextYear & ")年度の未払科目を登録しました．", MsgBoxStyle.Information)
				Else
					
					
					' Without a copy, a message appears only when KessanFlag is set. NextFlag True
					' gives the plain text, and False names NextYear.
					If KessanFlag = True Then 
						If NextFlag = True Then 
							MsgBox("未払科目を登録しました．", MsgBoxStyle.Information)
						Else
							MsgBox("新年度" & "(" & NextYear & "年度)の未払科目を登録しました．", MsgBoxStyle.Information)
						End If
					End If
				End If
			Else 
				' Edit messages are also suppressed while EndCheck is True.
				If EndCheck = False Then 
					If KessanFlag = True Then 
						If NextFlag = True Then 
							MsgBox("未払科目を修正しました．", MsgBoxStyle.Information)
						Else
							MsgBox("新年度" & "(" & NextYear & "年度)の未払科目を修正しました．", MsgBoxStyle.Information)
						End If
					End If
				End If
			End If
			
			' The inputs are cleared and EditNew is set back to False, so the next save is treated
			' as an edit unless new mode is chosen again.
			txtMibaraiCode.Text = ""
			txtMibaraiKamoku.Text = ""
			txtKana.Text = ""
			cmbTaxType.SelectedIndex = - 1
			Call MibaraiControl(False)
			
			EditNew = False
		End If
		' This reset and reload run on every path that reaches here. Rejected input returns
		' earlier, which keeps the user's text for correction.
		Call comCancel_Click(comCancel, New System.EventArgs())
		Call SetMibarai()
		Return ret
	End Function
End Class
