' Fills and edits a grid in which each group of the chosen type takes three adjacent columns: a
' hidden code column, a hidden flag column and a visible name column whose rows list the group's
' entries. EditGridView reads the K_開示拠点 rows for one type and parses each row's グループデータ into
' cells, taking display names from M_施設情報. EditGridWidth, PaperImage and the Validating handlers
' then size, shade and extend those column triplets. The title boxes write names back through
' ColTitleSet, and cmbGroupName_Leave keeps one header row per type with a negative Code and 表示順番
' 0, which EditGridView leaves out. All handlers share the form's DB connection, EditCodeType and
' Mode_State.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Imports SysKaiji.ClassZaimuKaiji
Partial Friend Class frmKaijiKyoten
	Inherits System.Windows.Forms.Form
	'拠点登録モード
	'　　1：本所,出先部
	'　　2：出先拠点毎
	'　　3：議会を除く

	Private Function EditGridView(ByRef Code As String) As Boolean
		Dim wkSW As Boolean
		
		' Rebuilds the grid from scratch: it reads the type's rows, sizes the column triplets,
		' then parses each row's グループデータ into cells. It returns True only when every row has been
		' processed. Painting is turned off here and turned back on in the outermost Finally, so
		' the grid repaints even after an error.
		SetRedraw(EditGrid.Handle, 0)
		Try 
			EditGridView = False
			EditGrid.Enabled = False
			EditGrid.MultiSelect = False
			Dim RS As ADODB.Recordset
			Dim KeiriRS As ADODB.Recordset
			Dim Com As ADODB.Recordset
			Dim SQL As String
			
            ' Remembers the current column, defaulting to 2, the first visible name column, so the
            ' same column can be reselected once the grid is rebuilt.
            Dim rColIndex As Integer = If(EditGrid.CurrentCell Is Nothing, 2, EditGrid.CurrentCell.ColumnIndex)
			SQL = "SELECT" & vbCrLf
			SQL = SQL & "  *" & vbCrLf
			SQL = SQL & "FROM" & vbCrLf
			SQL = SQL & "  K_開示拠点" & vbCrLf
			SQL = SQL & "WHERE" & vbCrLf
			' CLng makes a non-numeric Code throw before any query runs; the outer Catch then
			' shows the message.
			SQL = SQL & "  種別 = " & CLng(Code) & vbCrLf
			SQL = SQL & "ORDER BY" & vbCrLf
			SQL = SQL & "  表示順番" & vbCrLf
			
			RS = New ADODB.Recordset
			RS.Open(SQL, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
			
			' The count includes rows with 表示順番 0, which get no column below, so the grid can end
			' up with spare empty triplets.
			SQL = "SELECT" & vbCrLf
			SQL = SQL & "  COUNT(*) AS RecordCount" & vbCrLf
			SQL = SQL & "FROM" & vbCrLf
			SQL = SQL & "  K_開示拠点" & vbCrLf
			SQL = SQL & "WHERE" & vbCrLf
			SQL = SQL & "  種別 = " & CLng(Code) & vbCrLf
			
			KeiriRS = New ADODB.Recordset
			KeiriRS.Open(SQL, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
			
			SQL = "SELECT" & vbCrLf
			SQL = SQL & "  *" & vbCrLf
			SQL = SQL & "FROM" & vbCrLf
			SQL = SQL & "  M_施設情報" & vbCrLf
			
			Com = New ADODB.Recordset
			' M_施設情報 is read once and narrowed per entry with Filter below, rather than queried
			' once per entry.
			Com.Open(SQL, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
			
			Try
				' SuspendLayout is called here and again inside. The two Finally blocks resume
				' both, and the EOF branch resumes the one from here.
				EditGrid.SuspendLayout()
                Try
                    ' When the type has no rows, the grid keeps its previous contents and the
                    ' function returns False.
                    If Not RS.EOF Then

                        Dim CurNo As Integer
                        Dim No2 As Integer
                        Dim GrpDt As String
                        Dim Data As Integer

                        Try
                            CurNo = 0
                            No2 = 0

                            With EditGrid
                                ' Setting RowCount to 0 first discards every old cell value before
                                ' the fixed row count is restored.
                                .RowCount = 0
                                .RowCount = GRID_MAX_LINES
                                .ColumnCount = 2

                                Dim item As ModuleComboBox.ComboItem = New ModuleComboBox.ComboItem
                                If ComboBoxKaijiBunrui.SelectedIndex >= 0 Then item = ComboBoxKaijiBunrui.SelectedItem

                                If item.Data <> 4 Then ' 議会でない場合
                                    .Columns(0).HeaderText = ""
                                    .Columns(1).HeaderText = ""
                                    ' Three columns per row, with a floor of 21, so at least seven
                                    ' triplets exist; e.g. 4 rows give 12, which is raised to 21.
                                    ' Category 4 instead gets exactly 9 columns, which is three
                                    ' triplets.
                                    .ColumnCount = 3 * CInt(KeiriRS.Fields("RecordCount").Value)
                                    If .ColumnCount < 21 Then
                                        .ColumnCount = 21
                                    End If
                                Else
                                    .ColumnCount = 9
                                End If


                                EditGridWidth()
                                EditGrid.SuspendLayout()
                                Try
                                    Do Until RS.EOF
                                        ' A row with a missing or non-numeric 表示順番, such as one
                                        ' just created by ColTitleSet, is given the next page
                                        ' number and saved before it is displayed.
                                        If Not IsNumeric(RS.Fields("表示順番").Value) Then
                                            RS.Fields("表示順番").Value = MGroupMAXPage() + 1
                                            RS.Update()
                                        End If

                                        Data = (If(Not IsDBNull(RS.Fields("表示順番").Value), RS.Fields("表示順番").Value, 0))

                                        ' Rows with 表示順番 0 are the per-type header rows written by
                                        ' cmbGroupName_Leave and get no column. No2 counts only
                                        ' displayed rows, so the triplets stay contiguous.
                                        If Data <> 0 Then
                                            wkSW = False
                                            CurNo = 0

                                            ' ColTitleSet later reads this code header back to
                                            ' find the row.
                                            .Columns((No2 * 3) + 0).HeaderText = (RS.Fields("Code").Value)
                                            .Columns((No2 * 3) + 2).HeaderText = (RS.Fields("グループ名").Value & vbCrLf & RS.Fields("グループ名_2").Value)
                                            ' The hidden flag column's header holds wkSW, which is
                                            ' reset to False for every displayed row.
                                            .Columns((No2 * 3) + 1).HeaderText = (wkSW)

                                            ' グループデータ is a run of 7-character entries: 3
                                            ' characters of Code, 3 of 経理区分Code and one separator.
                                            ' Each entry needs at least 6 characters or Substring
                                            ' throws. E.g. a 13-character value fills two rows,
                                            ' from characters 1–6 and 8–13.
                                            GrpDt = If(Not IsDBNull(RS.Fields("グループデータ").Value), RS.Fields("グループデータ").Value, "")
                                            Do Until GrpDt = ""
                                                Com.Filter = "Code = " & GrpDt.Substring(0, 3) & " AND 経理区分Code = " & GrpDt.Substring(3, 3)
                                                ' 000000 stands for the grand-total line and is
                                                ' never looked up.
                                                If GrpDt.Substring(0, 6) = "000000" Then
                                                    .Rows(CurNo).Cells((No2 * 3) + 0).Value = ("000000")
                                                    .Rows(CurNo).Cells((No2 * 3) + 2).Value = ("集計の合計")
                                                Else
                                                    If Not Com.EOF Then
                                                        .Rows(CurNo).Cells((No2 * 3) + 0).Value = ((GrpDt.Substring(0, 6)))
                                                        .Rows(CurNo).Cells((No2 * 3) + 2).Value = (Com.Fields("短縮名").Value & " " & Com.Fields("区分短縮名").Value)
                                                    Else
                                                        ' Without a match, the cell shows characters 2–3 and
                                                        ' 5–6 of the code plus ﾃﾞｰﾀなし; e.g. 012034 becomes
                                                        ' 12-34 ﾃﾞｰﾀなし.
                                                        .Rows(CurNo).Cells((No2 * 3) + 0).Value = ((GrpDt.Substring(0, 6)))
                                                        .Rows(CurNo).Cells((No2 * 3) + 2).Value = (GrpDt.Substring(1, 2) & "-" & GrpDt.Substring(4, 2) & " ﾃﾞｰﾀなし")
                                                    End If
                                                End If

                                                ' Mid starting at 8 skips the 6-character entry and
                                                ' its separator. Once fewer than 8 characters remain
                                                ' it returns an empty string, which ends the loop.
                                                GrpDt = Mid(GrpDt, 8)
                                                CurNo = CurNo + 1

                                            Loop
                                            No2 = No2 + 1
                                        End If
                                        RS.MoveNext()
                                    Loop
                                    EditGridView = True

                                Finally
                                    EditGrid.ResumeLayout()
                                End Try
                            End With
                        Finally
                            EditGrid.ResumeLayout()
                        End Try
                    Else
                        EditGrid.ResumeLayout()
                    End If
                Finally
                    ' The remembered column is reselected only if the rebuilt grid still has it.
                    If rColIndex < EditGrid.ColumnCount Then
                        EditGrid(rColIndex, 0).Selected = True  '> ActiveCellをｾﾙの生成前に設定すると、なぜかEditGridのobjectVisibleが落ちるため移動
                    End If
                    EditGrid.Enabled = True
                    ' All three recordsets are closed here: on success, on the EOF path, and after
                    ' exceptions inside the inner blocks.
                    KeiriRS.Close()
                    KeiriRS = Nothing

                    Com.Close()
                    Com = Nothing

                    RS.Close()
                    RS = Nothing
                End Try
				' Sorting is turned off on every column; the rows follow the order of entries in
				' グループデータ, which a header-click sort would lose.
				For Each col As DataGridViewColumn In EditGrid.Columns
					col.SortMode = DataGridViewColumnSortMode.NotSortable
				Next 
			Catch excep As System.Exception
				EditGrid.Enabled = True
				MessageBox.Show(Me, excep.Message)
			End Try
		Finally
			SetRedraw(EditGrid.Handle, True)
			EditGrid.Refresh()
		End Try
	End Function
	
	''' <summary>
	''' Writes one グループデータ entry into row Row_i of triplet Col_i by the same rules as EditGridView,
	''' except that an entry with no M_施設情報 match leaves both cells unchanged. RS must be a facility
	''' recordset; this call overwrites its Filter. The result is always True.
	''' </summary>
	Private Function KeiriGridSet(ByRef RS As ADODB.Recordset, ByRef Row_i As Integer, ByRef Col_i As Integer, ByRef Code As String, ByRef GroupCode As String) As Boolean
		KeiriGridSet = True
		RS.Filter = "Code = " & Code.Substring(0, 3) & " AND 経理区分Code = " & Code.Substring(3, 3)
		
		If Code.Substring(0, 6) = "000000" Then
			EditGrid.Rows.Item(Row_i).Cells((Col_i * 3) + 0).Value = ("000000")
			EditGrid.Rows.Item(Row_i).Cells((Col_i * 3) + 2).Value = ("集計の合計")
			
		Else
			If Not RS.EOF Then
				EditGrid.Rows.Item(Row_i).Cells((Col_i * 3) + 0).Value = (Code.Substring(0, 6))
				EditGrid.Rows.Item(Row_i).Cells((Col_i * 3) + 2).Value = (RS.Fields("短縮名").Value & " " & RS.Fields("区分短縮名").Value)
			End If
		End If
	End Function
	
	''' <summary>
	''' Sets グループデータ to NULL on the row with this Code within the current EditCodeType and keeps the
	''' row itself. Nothing happens when no row matches, and a non-numeric Code throws in CLng.
	''' </summary>
	Private Sub DeleteGroupData(ByRef Code As String)
		Dim SQL As String
		
		Dim RS As ADODB.Recordset
		
		SQL = "SELECT" & vbCrLf
		SQL = SQL & "  Code," & vbCrLf
		SQL = SQL & "  グループデータ" & vbCrLf
		SQL = SQL & "FROM" & vbCrLf
		SQL = SQL & "  K_開示拠点" & vbCrLf
		SQL = SQL & "WHERE" & vbCrLf
		SQL = SQL & "  Code = " & CLng(Code) & vbCrLf
		SQL = SQL & "  AND 種別 = " & CStr(EditCodeType) & vbCrLf
		
		RS = New ADODB.Recordset
		RS.Open(SQL, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		
		Try
			If Not RS.EOF Then
				RS.Fields("グループデータ").Value = DBNull.Value
				RS.Update()
			End If
		Finally
			RS.Close()
			RS = Nothing
		End Try
	End Sub
	
	''' <summary>
	''' Lays out every column triplet: the code and flag columns are hidden at width 5 and the name
	''' column is shown at ColWidth. ColumnCount/3 is floating division, so the loop bound assumes
	''' ColumnCount is a multiple of 3; e.g. 21 columns give Index 0 to 6.
	''' </summary>
	Private Sub EditGridWidth(Optional ByRef ColWidth As Integer = 100)
		With EditGrid
            For Index As Integer = 0 To (.ColumnCount / 3) - 1

                ' The least width (MinimumWidth 5): .NET raises a smaller Width to it, Mono throws.
                EditGrid.Columns(Index * 3 + 0).Width = 5
                EditGrid.Columns(Index * 3 + 0).Visible = False
                EditGrid.Columns(Index * 3 + 1).Width = 5
                EditGrid.Columns(Index * 3 + 1).Visible = False
                EditGrid.Columns(Index * 3 + 2).Width = ColWidth
                EditGrid.Columns(Index * 3 + 2).Visible = True

            Next
        End With

    End Sub
	
	''' <summary>
	''' Outside view mode, Enter selects the top cell of the first name column and moves focus on,
	''' swallowing the key; in view mode Enter passes through. Other keys are filtered by
	''' InputMaxLength against the box's MaxLength, and a returned 0 marks the key as handled.
	''' </summary>
	Private Sub cmbGroupName_KeyPress(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbGroupName.KeyPress
		Dim ComboBox As System.Windows.Forms.ComboBox = Sender
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        EditGrid.MultiSelect = False

        If KeyAscii = System.Windows.Forms.Keys.Return Then

            If Mode_State <> MODE_VIEW Then
                EditGrid(2, 0).Selected = True

                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                e.Handled = True

            End If

        Else
            KeyAscii = ModuleKeys.InputMaxLength(ComboBox.Text, ComboBox.MaxLength, KeyAscii)
        End If

        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

	''' <summary>
	''' Same Enter and length handling as cmbGroupName_KeyPress, but without resetting MultiSelect.
	''' </summary>
	Private Sub cmbPrintTitle_KeyPress(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
		Dim ComboBox As System.Windows.Forms.ComboBox = Sender
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Return Then
            If Mode_State <> MODE_VIEW Then
                EditGrid(2, 0).Selected = True

                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                e.Handled = True
            End If

        Else
            KeyAscii = ModuleKeys.InputMaxLength(ComboBox.Text, ComboBox.MaxLength, KeyAscii)
        End If

        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

	''' <summary>
	''' Saves the combo's text as the name of the per-type header row, whose Code is the negated
	''' type and whose 表示順番 is 0; e.g. type 2 uses Code -2. The row is created if missing. GroupGrid
	''' is refreshed only when the name changed or was empty.
	''' </summary>
	Private Sub cmbGroupName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbGroupName.Leave
		Dim SQL As String
		Dim GroupCode As Integer
		Dim CurNo As Integer
		Dim NewFlag As Boolean
		Dim ResKeys As Integer
		Dim COMMAND As ADODB.Recordset
		Dim wkSW As Boolean
		
		'カーソルキー以外（エンター、OK、クリックなど）はすり抜け
		If Me.ActiveControl Is btnClose Then Exit Sub
		
		EditGrid.MultiSelect = False
		

        NewFlag = False

        If EditCodeType <> 0 Then  '本所・出先部以外は編集不可
            ' A blank name is refused and focus is returned, so nothing is written.
            If Trim(cmbGroupName.Text) = "" Then
                ResKeys = MsgBox("拠点名は必ず設定して下さい。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
                cmbGroupName.Focus()
            Else
                SQL = "SELECT" & vbCrLf
                SQL = SQL & "  *" & vbCrLf
                SQL = SQL & "FROM" & vbCrLf
                SQL = SQL & "  K_開示拠点" & vbCrLf
                SQL = SQL & "WHERE" & vbCrLf
                SQL = SQL & "  Code = " & EditCodeType * -1 & vbCrLf
                SQL = SQL & "  AND 種別 = " & EditCodeType & vbCrLf
                SQL = SQL & "  AND 表示順番 = 0" & vbCrLf

                COMMAND = New ADODB.Recordset
                COMMAND.Open(SQL, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                Dim Text As String

                Try
                    Dim Kind As Integer
                    If Not COMMAND.EOF Then
                        Kind = COMMAND.Fields("種別").Value
                        ' The GroupGrid row is read before GroupGridDisp refreshes the list, so
                        ' the same position is reselected afterwards.
                        CurNo = GroupGrid.CurrentRow.Index

                    Else
                        COMMAND.AddNew()
                        GroupCode = EditCodeType * -1
                        Kind = EditCodeType
                        COMMAND.Fields("Code").Value = GroupCode
                        NewFlag = True

                    End If
                    Text = (If(Not IsDBNull(COMMAND.Fields("グループ名").Value), COMMAND.Fields("グループ名").Value, ""))

                    If Text <> (cmbGroupName.Text) Or Text = "" Then

                        wkSW = True

                    End If
                    COMMAND.Fields("グループ名").Value = cmbGroupName.Text
                    ' 分類 takes the selected category's Data, or 0 when nothing is selected.
                    COMMAND.Fields("分類").Value = If(ComboBoxKaijiBunrui.SelectedIndex < 0, 0, CType(ComboBoxKaijiBunrui.Items.Item(ComboBoxKaijiBunrui.SelectedIndex), ModuleComboBox.ComboItem).Data)
                    COMMAND.Fields("種別").Value = Kind
                    ' 表示順番 0 keeps this header row out of the columns built by EditGridView.
                    COMMAND.Fields("表示順番").Value = 0

                    COMMAND.Update()
                Finally
                    COMMAND.Close()
                    COMMAND = Nothing
                End Try

                If wkSW Then
                    GroupGridDisp("")
                    If NewFlag Then
                        SQL = "SELECT" & vbCrLf
                        SQL = SQL & " COUNT(*) AS READCOUNT" & vbCrLf
                        SQL = SQL & "FROM" & vbCrLf
                        SQL = SQL & "  K_開示拠点" & vbCrLf
                        SQL = SQL & "WHERE" & vbCrLf
                        SQL = SQL & "  Code < 0" & vbCrLf
                        SQL = SQL & "  AND 表示順番 = 0" & vbCrLf

                        COMMAND = New ADODB.Recordset
                        COMMAND.Open(SQL, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        Try
                            If Not COMMAND.EOF Then
                                ' A new header row is taken to be the last one listed: with three
                                ' header rows across all types, row 2 is selected.
                                CurNo = CInt(COMMAND.Fields("READCOUNT").Value) - 1
                            Else
                                CurNo = 0
                            End If
                        Finally
                            COMMAND.Close()
                            COMMAND = Nothing
                        End Try
                    End If
                    GroupGrid(1, CurNo).Selected = True
                End If
            End If
        End If
    End Sub
	
	''' <summary>
	''' Shades the name column of every triplet in alternating bands. Index arrives as 0, 1 or 2 and
	''' is replaced by the band width 6, 8 or 15; because Index is ByRef, the caller's variable
	''' changes too. Any other value is used unchanged as the width.
	''' </summary>
	Private Sub PaperImage(ByRef Index As Integer)
        Dim i As Integer
		
        ' Any error is cleared and the grid re-enabled, so shading can stop part way.
        On Error GoTo Err_
        Select Case Index
			Case 0 ' A4
                Index = 6
            Case 1 ' A3
                Index = 8
            Case 2 ' None
                Index = 15
        End Select


        EditGrid.Enabled = False
        Dim k As Integer
        Dim S As Integer
        Dim B As Integer
        Dim C As Integer
        B = 1
        C = 1
        With EditGrid
            For S = 0 To (.ColumnCount / 3) - 1
                ' B starts positive, so the first band gets the &HF94E56 background and the next
                ' gets white.
                If B > 0 Then

                    i = S * 3 + 2

                    For k = 0 To EditGrid.RowCount - 1


                        ' Cells whose text begins with a digit are pink in either band. This
                        ' covers the ﾃﾞｰﾀなし fallback text whenever the code characters are digits.
                        If IsNumeric(Mid(EditGrid.Rows(k).Cells(i).Value, 1, 1)) Then
                            EditGrid(i, k).Style.BackColor = Drawing.Color.Pink
                        Else
                            EditGrid(i, k).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HF94E56)
                        End If
                    Next

                Else
                    i = S * 3 + 2
                    For k = 0 To EditGrid.RowCount - 1
                        If IsNumeric(Mid(EditGrid.Rows(k).Cells(i).Value, 1, 1)) Then
                            EditGrid(i, k).Style.BackColor = Drawing.Color.Pink
                        Else
                            EditGrid(i, k).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                        End If


                    Next

                End If

                ' With width 6, C reaches 6 after triplet 5, so triplets 0–5 form one band, 6–11
                ' the next, and 12–17 return to the first colour.
                If C Mod Index = 0 Then
                    B = B * -1
                End If

                C = C + 1
            Next
        End With
        EditGrid.Enabled = True


        Exit Sub
Err_:
        Call Err.Clear()
        EditGrid.Enabled = True
    End Sub
	
	''' <summary>
	''' Keeps the grid in single selection while the title is edited.
	''' </summary>
	Private Sub txtColTitle1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColTitle1.TextChanged
		EditGrid.MultiSelect = False
		If Me.Visible = False Then Exit Sub
	End Sub
	
	Private Sub txtColTitle2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColTitle2.TextChanged
		EditGrid.MultiSelect = False
		If Me.Visible = False Then Exit Sub
	End Sub
	
	''' <summary>
	''' Reselects the top cell of the current column and puts the caret at the end of the text. The
	''' grid must have a current cell, or CurrentCell.ColumnIndex throws.
	''' </summary>
	Private Sub txtColTitle1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColTitle1.Enter
		Dim Index As Integer
		EditGrid.MultiSelect = False
		Index = EditGrid.CurrentCell.ColumnIndex
		EditGrid(Index, 0).Selected = True
		txtColTitle1.SelectionStart = txtColTitle1.Text.Length
		txtColTitle1.SelectionLength = 0
	End Sub
	
	''' <summary>
	''' Same as txtColTitle1_Enter, for the second title box.
	''' </summary>
	Private Sub txtColTitle2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColTitle2.Enter
		Dim Index As Integer
		EditGrid.MultiSelect = False
		Index = EditGrid.CurrentCell.ColumnIndex
		EditGrid(Index, 0).Selected = True
		txtColTitle2.SelectionStart = txtColTitle2.Text.Length
		txtColTitle2.SelectionLength = 0
	End Sub
	
	''' <summary>
	''' Enter moves to txtColTitle2. txtTitleSetForcus does so only outside view mode, while the
	''' Focus call below does it in any mode and zeroes the key so it is swallowed. Other keys are
	''' limited by InputMaxLength.
	''' </summary>
	Private Sub txtColTitle1_KeyPress(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtColTitle1.KeyPress
		
		Dim TitleBox As System.Windows.Forms.TextBox = Sender
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        EditGrid.MultiSelect = False

        txtTitleSetForcus(0, KeyAscii)

        If KeyAscii = System.Windows.Forms.Keys.Return Then
            txtColTitle2.Focus()
            KeyAscii = 0
        Else
            KeyAscii = ModuleKeys.InputMaxLength(TitleBox.Text, TitleBox.MaxLength, KeyAscii)
        End If

        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
	
	''' <summary>
	''' Only keys accepted by IsKeyNumeric get through, so the Enter branch is reached only if
	''' IsKeyNumeric accepts a carriage return. Modified is not cleared here, so each later Enter
	''' repeats the lookup.
	''' </summary>
	Private Sub txtColTitle2_KeyPress(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtColTitle2.KeyPress
        Dim TitleBox As System.Windows.Forms.TextBox = Sender
        If Not ModuleKeys.IsKeyNumeric(e.KeyChar) Then
            e.Handled = True
        ElseIf e.KeyChar = ControlChars.Cr Then
            If TitleBox.Modified Then
                SetJigyouService(TitleBox.Text)
            End If
            e.Handled = True
        End If
    End Sub
	
	''' <summary>
	''' Looks up the service name for an 8-character numeric code, shows it in the label and returns
	''' True. Otherwise it sets an error on txtColTitle2, leaves the label as it was and returns
	''' False; e.g. 7 characters fail the length test. IsNumeric also accepts forms such as +1234567
	''' or 1234.567, which reach the lookup.
	''' </summary>
	Private Function SetJigyouService(ByVal ServiceCode As String) As Boolean
		Dim Buf As String
		
		SetJigyouService = False
		
		If ServiceCode.Length = 8 Then
			If IsNumeric(ServiceCode) Then
				Buf = SysKaiji.ClassZaimuKaiji.GetJigyouServiceKubunName(ServiceCode)
				If Buf <> String.Empty Then
					LabelJigyopuServiceName.Text = Buf
					ErrorProvider1.Clear()
					SetJigyouService = True
				Else
					ErrorProvider1.SetError(txtColTitle2, "事業サービス区分のコードを確認してください。")
				End If
			Else
				ErrorProvider1.SetError(txtColTitle2, "数値のみで入力してください。")
			End If
		Else
			ErrorProvider1.SetError(txtColTitle2, "事業サービス区分は8桁で入力してください。")
		End If
		
	End Function
	
	''' <summary>
	''' On Enter outside view mode, moves focus from the first title to the second, or from the
	''' second to the grid. ProgramRanning is True only while Focus runs, so any handler fired by
	''' that focus change sees it set. Other keys do nothing.
	''' </summary>
	Private Sub txtTitleSetForcus(ByRef Index As Integer, ByRef KeyAscii As Integer)
		If KeyAscii = 13 Then
			If Mode_State <> MODE_VIEW Then
				ProgramRanning = True
				If Index = 0 Then
                    txtColTitle2.Focus()
                Else
                    EditGrid.Focus()
                End If
                ProgramRanning = False
			End If
		End If
    End Sub
    ''' <summary>
    ''' Saves the titles through ColTitleSet, then makes sure the triplet after the current one
    ''' exists. For a name column 3n+2, ColIndex/3 is n + 2/3, which converts to n+1. So from column
    ''' 5, ColIndex becomes 2 and the grid grows to at least 9 columns, with the new code and flag
    ''' columns hidden.
    ''' </summary>
    Private Sub txtColTitle1_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtColTitle1.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        EditGrid.MultiSelect = False
        Dim ColIndex As Integer = ColTitleSet()
        ColIndex = ColIndex / 3
        If EditGrid.ColumnCount < ((ColIndex) * 3) + 3 Then
            EditGrid.ColumnCount = ((ColIndex) * 3) + 3
            EditGrid.Columns(ColIndex * 3 + 0).Visible = False
            EditGrid.Columns(ColIndex * 3 + 0).SortMode = DataGridViewColumnSortMode.NotSortable
            EditGrid.Columns(ColIndex * 3 + 1).Visible = False
            EditGrid.Columns(ColIndex * 3 + 1).SortMode = DataGridViewColumnSortMode.NotSortable
            EditGrid.Columns(ColIndex * 3 + 2).Visible = True
            EditGrid.Columns(ColIndex * 3 + 2).SortMode = DataGridViewColumnSortMode.NotSortable
        End If


        ' Cancel is passed back unchanged, so leaving the box is never blocked here.
        eventArgs.Cancel = Cancel

    End Sub

    ''' <summary>
    ''' Same as txtColTitle1_Validating, for the second title box.
    ''' </summary>
    Private Sub txtColTitle2_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtColTitle2.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        EditGrid.MultiSelect = False
        Dim ColIndex As Integer = ColTitleSet()
        ColIndex = ColIndex / 3
        If EditGrid.ColumnCount < ((ColIndex) * 3) + 3 Then
            EditGrid.ColumnCount = ((ColIndex) * 3) + 3
            EditGrid.Columns(ColIndex * 3 + 0).Visible = False
            EditGrid.Columns(ColIndex * 3 + 0).SortMode = DataGridViewColumnSortMode.NotSortable
            EditGrid.Columns(ColIndex * 3 + 1).Visible = False
            EditGrid.Columns(ColIndex * 3 + 1).SortMode = DataGridViewColumnSortMode.NotSortable
            EditGrid.Columns(ColIndex * 3 + 2).Visible = True
            EditGrid.Columns(ColIndex * 3 + 2).SortMode = DataGridViewColumnSortMode.NotSortable
        End If

        eventArgs.Cancel = Cancel

    End Sub


    ''' <summary>
    ''' Writes both title boxes into the K_開示拠点 row identified by the code header two columns left
    ''' of the current name column, then calls EditGridEntry. A missing row is created, and a
    ''' missing code comes from MGroupMAXID. The current cell must be a name column, since ColIndex
    ''' - 2 is used as a column index. Returns the current column index; in view mode nothing is
    ''' saved.
    ''' </summary>
    Private Function ColTitleSet() As Integer
        EditGrid.SuspendLayout()
        Try
            Dim RS As ADODB.Recordset
            Dim SQL As String
            Dim GroupGridDataCode As Integer
            With EditGrid
                Dim ColIndex As Integer = .CurrentCell.ColumnIndex
                EditGrid(ColIndex, 0).Selected = True

                If Mode_State <> MODE_VIEW Then
                    ' A non-numeric code header marks a triplet that has no row yet, and
                    ' MGroupMAXID gives it a code.
                    If Not IsNumeric(EditGrid.Columns(ColIndex - 2).HeaderCell.Value) Then
                        .Columns(ColIndex - 2).HeaderText = MGroupMAXID()
                    End If
                    If EditGrid.Columns(ColIndex - 2).HeaderCell.Value <> "" Then
                        GroupGridDataCode = EditGrid.Columns(ColIndex - 2).HeaderCell.Value

                        SQL = "SELECT" & vbCrLf
                        SQL = SQL & "  グループデータ," & vbCrLf
                        SQL = SQL & "  Code," & vbCrLf
                        SQL = SQL & "  グループ名," & vbCrLf
                        SQL = SQL & "  種別," & vbCrLf
                        SQL = SQL & "  表示順番," & vbCrLf
                        SQL = SQL & "  グループ名_2" & vbCrLf
                        SQL = SQL & "FROM" & vbCrLf
                        SQL = SQL & "  K_開示拠点" & vbCrLf
                        SQL = SQL & "WHERE" & vbCrLf
                        SQL = SQL & "  Code = " & CStr(GroupGridDataCode) & vbCrLf
                        SQL = SQL & "  AND 種別 = " & EditCodeType & vbCrLf


                        RS = New ADODB.Recordset
                        RS.Open(SQL, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        Try
                            If RS.EOF Then
                                ' A new row gets no 表示順番 here; EditGridView later assigns it the
                                ' next page number.
                                RS.AddNew()
                                RS.Fields("Code").Value = GroupGridDataCode
                                RS.Fields("種別").Value = EditCodeType
                            End If

                            ' Blank titles are stored as a single space, so this method never
                            ' writes an empty string.
                            RS.Fields("グループ名").Value = IIf(txtColTitle1.Text <> "", txtColTitle1.Text, " ")
                            RS.Fields("グループ名_2").Value = IIf(txtColTitle2.Text <> "", txtColTitle2.Text, " ")

                            .Columns(ColIndex).HeaderText = txtColTitle1.Text & vbCrLf & txtColTitle2.Text

                            RS.Update()
                        Finally
                            RS.Close()
                            RS = Nothing

                        End Try

                        EditGridEntry()
                    End If
                End If
                EditGrid(ColIndex, 0).Selected = True
                Return ColIndex
            End With
        Finally
            EditGrid.ResumeLayout()
        End Try

    End Function

    ''' <summary>
    ''' Runs on GroupGrid selection changes but reads EditGrid's current cell and passes its column
    ''' to SetColTitle. Nothing happens when EditGrid has no current cell.
    ''' </summary>
    Private Sub EditGrid_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GroupGrid.SelectionChanged
        With EditGrid
            If .CurrentCell IsNot Nothing Then
                SetColTitle(.CurrentCell.ColumnIndex)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Double-clicking GroupGrid does the same as clicking btnVotesEdit.
    ''' </summary>
    Private Sub GroupGrid_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GroupGrid.DoubleClick
        btnVotesEdit_Click(Me, New System.EventArgs())
    End Sub

End Class
