' Handles the ledger print form's cancel and close buttons, marks selected account rows for
' output, and builds the database commands used for offset-account lookups. Cancelling sets the
' shared PrintCancel flag and uses ButtonsEnabled to switch the form back to an editable state.
' comOutput_Click and CountPrintMotochou both work on the gridKamoku page grids, one setting the
' print icon and the other counting it. CreateSQLSokanjo must run before ChildKamoku, because
' ChildKamoku executes the CMD_SOKANJO_CHILD_KAMOKU command that it creates. The check functions
' are linear searches over lists that ChildKamoku or other callers build.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmIpt_Motocyou
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
	Public WithEvents comCancel As System.Windows.Forms.Button
	Public WithEvents comPrint As System.Windows.Forms.Button
	Public WithEvents comClose As System.Windows.Forms.Button
	Public WithEvents comSelectCancel As System.Windows.Forms.Button
	Public WithEvents optPrintSelect_4 As System.Windows.Forms.RadioButton
	Public WithEvents optPrintSelect_3 As System.Windows.Forms.RadioButton
	Public WithEvents optPrintSelect_2 As System.Windows.Forms.RadioButton
	Public WithEvents optPrintSelect_1 As System.Windows.Forms.RadioButton
	Public WithEvents optPrintSelect_0 As System.Windows.Forms.RadioButton
    Public WithEvents comUnOutput As System.Windows.Forms.Button
	Public WithEvents comOutput As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents txtToYear As System.Windows.Forms.NumericUpDown
    Public WithEvents txtToMonth As System.Windows.Forms.NumericUpDown
    Public WithEvents txtFromMonth As System.Windows.Forms.NumericUpDown
	Public WithEvents txtFromYear As System.Windows.Forms.NumericUpDown
	Public WithEvents _Label5_1 As System.Windows.Forms.Label
    Public WithEvents _lblMonthUnit_3 As System.Windows.Forms.Label
	Public WithEvents _Label5_0 As System.Windows.Forms.Label
    Public WithEvents _lblMonthUnit_0 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents optPrintMode_0 As System.Windows.Forms.RadioButton
	Public WithEvents optPrintMode_1 As System.Windows.Forms.RadioButton
	Public WithEvents lblSelectCancel As System.Windows.Forms.Label
    Public WithEvents _lblOptLabel_4 As System.Windows.Forms.Label
    Public WithEvents _lblOptLabel_3 As System.Windows.Forms.Label
    Public WithEvents _lblOptLabel_2 As System.Windows.Forms.Label
    Public WithEvents _lblOptLabel_1 As System.Windows.Forms.Label
    Public WithEvents _lblOptLabel_0 As System.Windows.Forms.Label
	Public WithEvents lblUnOutput As System.Windows.Forms.Label
	Public WithEvents lblOutput As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents optKamokuSonota As System.Windows.Forms.RadioButton
    Public WithEvents optKamokuTaisyaku As System.Windows.Forms.RadioButton
    Public WithEvents optKamokuShikin As System.Windows.Forms.RadioButton
    Public WithEvents optKamokuJigyou As System.Windows.Forms.RadioButton
#End Region

	''' <summary>
	''' Asks for confirmation with No as the default button, so pressing Enter keeps the output
	''' running; everything below happens only on Yes.
	''' </summary>
	Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click
		
		'中止の確認　Yes(出力キャンセル)　No(キャンセルは継続)
		If MessageBox.Show(Me, "元帳出力を中止しますか？", _
						"元帳印刷", MessageBoxButtons.YesNo, _
						MessageBoxIcon.Question, _
						MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            ' Sets the shared cancel flag; this handler does not stop output itself, so the cancel
            ' takes effect where that flag is read.
            PrintCancel = True
			
			'(キャンセル中)
			comPrint.Enabled = True 
			comCancel.Enabled = False 
			
			'ボタン複数使用可
            ButtonsEnabled(True)
			comClose.Enabled = False 
			
			'選択印刷の出力ボタンが使用可能
			If optPrintSelect_3.Checked = True Then 
				
				comOutput.Enabled = True 
				comUnOutput.Enabled = True 
				comSelectCancel.Enabled = True 
				ProgressBar1.Visible = True 
			Else
				comOutput.Enabled = False 
				comUnOutput.Enabled = False 
				comSelectCancel.Enabled = False 
				ProgressBar1.Visible = False 
			End If 
			
			'印刷されないままキャンセルされたときに実行
			lblMsg.Text = " 元帳出力はキャンセル中です．．．"
			
			'イベント処理に切り替え
            System.Windows.Forms.Application.DoEvents()
			
			'マウスポインタを砂時計に
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		End If 
	End Sub

    ''' <summary>
    ''' Switches both frames, every optPrintSelect entry's button, and the output, close and Excel
    ''' controls to the same state. No result is ever assigned, so callers get False.
    ''' </summary>
    Private Function ButtonsEnabled(ByVal value As Boolean) As Boolean

        Me.Frame1.Enabled = value
        Me.Frame3.Enabled = value

        Dim i As Integer
        ' optPrintSelect is a collection of objects with a PrintSelectButton member, separate from
        ' the optPrintSelect_0 to _4 fields declared above.
        For i = 0 To Me.optPrintSelect.Length - 1
            Me.optPrintSelect(i).PrintSelectButton.Enabled = value

        Next i

        comOutput.Enabled = value
        comUnOutput.Enabled = value
        comSelectCancel.Enabled = value
        comClose.Enabled = value
        chkExcel.Enabled = value

    End Function


	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		Me.Close()

	End Sub

	'===========================================================================================
	'   機能      : 科目一覧に印刷チェック「1」をつけ出力対象にする
	'
	'   返り値    :
	'
	'   機能説明  :
	'
	'   備考      :
	'===========================================================================================
	Private Sub comOutput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comOutput.Click, lblOutput.Click
		
		' Also runs when lblOutput is clicked. Painting of the current page's grid is suspended
		' while rows change, and the Finally block resumes it even if an exception is thrown.
		Dim objRow As DataGridViewRow
		Dim lngKeisan As Integer 
		
		'画面の描画を停止
        ModuleMessages.SetRedraw(gridKamoku( CType(PageIndex,Integer) ).gridKamoku.Handle, 0)
		
        Try
            '選択されている全ての行（科目）について印刷のチェックをつける
            For Each objRow In gridKamoku(CType(PageIndex, Integer)).gridKamoku.SelectedRows
                ' Only rows whose type cell is numeric and greater than zero get the print icon; a
                ' blank cell or a value of 0 leaves the row unchanged.
                If IsNumeric(objRow.Cells(frmIpt_MotochouKamoku.enumGrid.COL_KAMOKU_TYPE).Value) Then
                    lngKeisan = CInt(objRow.Cells(frmIpt_MotochouKamoku.enumGrid.COL_KAMOKU_TYPE).Value)
                    If lngKeisan > 0 Then
                        gridKamoku(PageIndex).SetPrintIcon(objRow, frmIpt_MotochouKamoku.enumPrintIcon.IconPrint)
                    End If
                End If
            Next objRow

        Finally

            '画面の描画を再開
            ModuleMessages.SetRedraw(gridKamoku(CType(PageIndex, Integer)).gridKamoku.Handle, 1)
            ' Refresh is needed because the icon changes made while redraw was off have not been
            ' painted.
            gridKamoku(CType(PageIndex, Integer)).gridKamoku.Refresh()
        End Try

	End Sub

	''' <summary>
	''' Checks or clears the radio button for the given grid type and returns its code, for example
	''' GRD_CS sets optKamokuShikin and returns "CF"; any index that is not BS, CS or PL goes to
	''' optKamokuSonota and returns "ETC".
	''' </summary>
	Private Function SetKamokuType(ByVal index As Integer, ByVal value As Boolean) As String
		
		Dim result As String = ""
		
		Select Case index
			Case enumGridKamokuType.GRD_BS
				optKamokuTaisyaku.Checked = value
				result = "BS"
			Case enumGridKamokuType.GRD_CS
				optKamokuShikin.Checked = value
				result = "CF"
			Case enumGridKamokuType.GRD_PL
				optKamokuJigyou.Checked = value
				result = "PL"
			Case Else
				optKamokuSonota.Checked = value
				result = "ETC"
		End Select
		
		Return result
		
	End Function
	
	''' <summary>
	''' PageCount is used as an index into gridKamoku, not as a count. Returns the number of rows
	''' whose COL_IN_OUT cell equals IconPrint; an empty grid gives 0, and CInt throws if a cell
	''' cannot be converted.
	''' </summary>
	Private Function CountPrintMotochou(ByVal PageCount As Integer) As Integer
		'''参考　ＩＤ内に印刷チェックあり
		Dim lngIndex As Integer
		Dim objRow As DataGridViewRow
		
		lngIndex = 0
		For Each objRow In Me.gridKamoku(PageCount).gridKamoku.Rows
			If CInt(objRow.Cells(frmIpt_MotochouKamoku.enumGrid.COL_IN_OUT).Value) = frmIpt_MotochouKamoku.enumPrintIcon.IconPrint Then '印刷チェックあり
				lngIndex = lngIndex + 1
			End If
		Next 
		
		Return lngIndex
	End Function
	
	'===========================================================================================
	'   機能      : 相殺対象として選択された科目の子科目が集計末端科目なのか
	'               集計科目を経由しているか調べるためのSQL文設定
	'
	'   返り値    : なし
	'
	'   機能説明  :
	'
	'   備考      :
	'===========================================================================================
	Private Sub CreateSQLSokanjo()
		
		' Builds two ADODB commands on the shared DB connection and stores them in fields.
		' Parameters are appended in the same order in which they appear in each SQL text.
		Dim strSQL As New System.Text.StringBuilder
		
        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  M_元帳.借方科目,")
        strSQL.AppendLine("  M_元帳.貸方科目,")
        strSQL.AppendLine("  SUM(M_元帳.借方金額) AS 借方金額,")
        strSQL.AppendLine("  SUM(M_元帳.貸方金額) AS 貸方金額")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_元帳")
        strSQL.AppendLine("WHERE")
        ' BusinessType is written into the SQL text as a literal, so both commands keep its value
        ' from the time they were built and must be rebuilt if it changes.
        strSQL.AppendLine("  M_元帳.事業区分 = " & BusinessType.ToString())
        ' Grouping by the debit and credit pair returns one row of summed amounts for each
        ' counterpart combination that involves the given account within the date range.
        strSQL.AppendLine("  AND (借方科目 = @固定コード OR 貸方科目 = @固定コード)")
        strSQL.AppendLine("  AND 伝票日付 BETWEEN @開始日付 AND @終了日付")
        strSQL.AppendLine("GROUP BY")
        strSQL.AppendLine("  M_元帳.借方科目,")
        strSQL.AppendLine("  M_元帳.貸方科目")

        '貸借式コマンドオブジェクト作成
        CMD_SOKANJO_MOTOCHO = New ADODB.Command
        'コマンドオブジェクトインスタンス化
        CMD_SOKANJO_MOTOCHO.ActiveConnection = DB
        CMD_SOKANJO_MOTOCHO.CommandText = strSQL.ToString()
        CMD_SOKANJO_MOTOCHO.Parameters.Append(CMD_SOKANJO_MOTOCHO.CreateParameter("@固定コード", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput))
        CMD_SOKANJO_MOTOCHO.Parameters.Append(CMD_SOKANJO_MOTOCHO.CreateParameter("@開始日付", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput))
        CMD_SOKANJO_MOTOCHO.Parameters.Append(CMD_SOKANJO_MOTOCHO.CreateParameter("@終了日付", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput))

        '-----------------------------------------------------------
        '子科目を調べるコマンドです
        '-----------------------------------------------------------

        strSQL = New System.Text.StringBuilder

        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  固定コード,")
        strSQL.AppendLine("  集計先コード")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_科目")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine("  事業区分 = " & BusinessType.ToString)
        ' Returns only the direct children of the given aggregate code; ChildKamoku walks deeper
        ' levels by calling itself.
        strSQL.AppendLine("  AND 集計先コード = @集計先コード")

        CMD_SOKANJO_CHILD_KAMOKU = New ADODB.Command
        CMD_SOKANJO_CHILD_KAMOKU.ActiveConnection = DB
        CMD_SOKANJO_CHILD_KAMOKU.CommandText = strSQL.ToString
        CMD_SOKANJO_CHILD_KAMOKU.Parameters.Append(CMD_SOKANJO_CHILD_KAMOKU.CreateParameter("@集計先コード", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput))

    End Sub

    ''' <summary>
    ''' Walks depth first: for each child row it first recurses on that child's 固定コード, then adds the
    ''' row's 集計先コード (the parent code) if it is not already present, so only codes that have
    ''' children are collected. Example: if 10 has children 20 and 30, and 20 has child 40,
    ''' ChildKamoku(10) leaves the list as [20, 10]; the duplicate 10 from row 30 is skipped. The
    ''' return value is always -1.
    ''' </summary>
    Private Function ChildKamoku(ByVal SyukeiCode As Integer, ByRef SyukeiArray As ArrayList) As Integer
        'SyukeiCodeの集計先が入っている科目の一覧を作成します
        Dim intReturn As Integer = -1
        Dim intChildRetrun As Integer
        Dim AddSyukei As Integer
        Dim rsKamoku As ADODB.Recordset
        Dim SaveCheck As Boolean
        Dim TestSyukei As Integer

        CMD_SOKANJO_CHILD_KAMOKU.Parameters("@集計先コード").Value = SyukeiCode
        ' Each recursive call overwrites this shared parameter before executing, so the value must
        ' be set and executed here before recursion begins.
        rsKamoku = CMD_SOKANJO_CHILD_KAMOKU.Execute()

        Try
            Do Until rsKamoku.EOF
                'さらに子があるのか調べます
                intChildRetrun = ChildKamoku(CInt(rsKamoku.Fields("固定コード").Value), SyukeiArray)

                '見つけた子をArrayListに追加します
                AddSyukei = CInt(rsKamoku.Fields("集計先コード").Value)
                '既にあるのか調べます
                SaveCheck = True
                For Each TestSyukei In SyukeiArray
                    If TestSyukei = AddSyukei Then
                        SaveCheck = False
                        Exit For
                    End If
                Next
                If SaveCheck = True Then
                    SyukeiArray.Add(AddSyukei)
                End If

                rsKamoku.MoveNext()
            Loop

        Finally
            ' Closes this level's recordset even if a deeper call throws.
            rsKamoku.Close()
        End Try

        Return intReturn
    End Function

    ''' <summary>
    ''' Scans the whole list without stopping early and returns True if any entry equals SyukeiCode;
    ''' an empty list gives False.
    ''' </summary>
    Private Function CheckSyukeiCode(ByVal SyukeiCode As Integer, ByVal SyukeiArray As ArrayList) As Boolean
        Dim intReturn As Boolean = False
        Dim TestCode As Integer

        For Each TestCode In SyukeiArray
            If TestCode = SyukeiCode Then
                intReturn = True
            End If
        Next

        Return intReturn
    End Function

    ''' <summary>
    ''' Returns the index of the first stSoukanJoSyukei whose KoteiCode matches, or -1 if none does.
    ''' CType fails if the list holds an item of any other type.
    ''' </summary>
    Private Function CheckKoteiCodeSet(ByVal KoteiCode As Integer, ByVal SyukeiList As ArrayList) As Integer
        Dim intReturn As Integer = -1
        Dim ix As Integer
        Dim itm As stSoukanJoSyukei

        For ix = 0 To SyukeiList.Count - 1
            itm = CType(SyukeiList.Item(ix), stSoukanJoSyukei)
            If itm.KoteiCode = KoteiCode Then
                intReturn = ix
                Exit For
            End If
        Next

        Return intReturn
    End Function
End Class
