' Maintains the list of account codes stored in table S_科目登録 under one of two groups, chosen with
' two radio buttons: the first selects records with Code 100 and the second selects Code 200.
' Switching the button recolors both buttons and reloads the grid through viewGrid from the shared
' connection DB. Search opens a picker form, reads the chosen code and memo back from two labels,
' inserts a record unless one already exists, and appends it to the grid. Delete removes the
' records matching the current grid row and then reloads. FormLoadNow keeps the grid from taking
' focus while Load sets the initial button.
Partial Friend Class frmMon_Check_1
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' True only while Load runs. viewGrid and comSearch_Click check it and skip gridList.Focus,
	''' because checking the first button in Load already triggers viewGrid before the form is
	''' shown.
	''' </summary>
	Private FormLoadNow As Boolean '初期化中=True

    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()
    End Sub
	
    Private Sub comDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comDelete.Click
        'カレント行の削除
        Dim gRows As DataGridViewRow
        ' CurrentRow is read before the row-count check, but on an empty grid the check exits
        ' before gRows is used.
        gRows = gridList.CurrentRow
        If gridList.RowCount < 1 Then Exit Sub


        With gridList
            ' The code cell is inserted into the WHERE clause as a bare number, so rows whose code
            ' is not numeric are ignored.
            If IsNumeric(gRows.Cells(0).Value) = False Then Exit Sub

            Dim Ans As System.Windows.Forms.DialogResult
            Ans = MessageBox.Show(Me, gRows.Cells(0).Value.ToString & " " & gRows.Cells(1).Value.ToString & "　を削除します。よろしいですか？", "引当金コードの削除", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Ans = System.Windows.Forms.DialogResult.Yes Then


                Dim ssCode As Integer
                Dim ssKubunCode As Short

                ' The group follows the buttons: button 0 selects Code 100 and button 1 selects
                ' Code 200.
                If _optSwitch_0.Checked = True Then
                    ssCode = 100
                    ssKubunCode = 0
                ElseIf _optSwitch_1.Checked = True Then
                    ssCode = 200
                    ssKubunCode = 1
                End If

                Dim RS As New ADODB.Recordset
                Dim SQL As New System.Text.StringBuilder
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  S_科目登録.Code,")
                SQL.AppendLine("  S_科目登録.固定コード")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  S_科目登録")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  S_科目登録.Code = " & ssCode.ToString)
                SQL.AppendLine("  AND S_科目登録.固定コード = " & Trim(gRows.Cells(0).Value.ToString))
                ' With a forward-only cursor, each matching record is deleted and then the cursor
                ' advances, so every record with this code in the group is removed, not just the
                ' first.
                RS.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
                Try
                    If RS.EOF = False Then
                        While RS.EOF = False
                            RS.Delete()
                            RS.MoveNext()
                        End While
                    End If
                Finally
                    RS.Close()
                End Try

                ' The grid is rebuilt from the database instead of removing the row locally, so it
                ' reflects what actually remains.
                Call viewGrid()
            End If
        End With

    End Sub
	
	Private Sub comSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comSearch.Click
        ' The labels are cleared first, so an empty label after the picker closes means nothing
        ' was chosen.
        _lblTemp_0.Text = ""
        _lblTemp_1.Text = ""
        ' The picker receives the two labels through these shared variables. After it returns,
        ' their text is read as the chosen code and memo.
        SendControl1 = _lblTemp_0
        SendControl3 = _lblTemp_1

        SearchMode = 1
        If _optSwitch_0.Checked = True Then
            ' The picker opens in the mode that matches the group and is disposed as soon as
            ' MeShow returns, so each search gets a fresh instance.
            frmIpt_Kamoku_Search2.MeShow(Me, 1, frmIpt_Kamoku_Search2.enumOpenMode.TAISYAKU_SHISAN)
            Call frmIpt_Kamoku_Search2.Dispose()
        ElseIf _optSwitch_1.Checked = True Then
            frmIpt_Kamoku_Search2.MeShow(Me, 1, frmIpt_Kamoku_Search2.enumOpenMode.TAISYAKU_FUSAI)
            Call frmIpt_Kamoku_Search2.Dispose()
        End If

        ' The code is appended to the SQL as a bare number, so blank or non-numeric picks end
        ' here.
        If _lblTemp_0.Text = "" Then Exit Sub
        If IsNumeric(_lblTemp_0.Text) = False Then Exit Sub

        With gridList

            gridList.SuspendLayout()

            Try
                Dim ssCode As Integer
                If _optSwitch_0.Checked = True Then
                    ssCode = 100
                ElseIf _optSwitch_1.Checked = True Then
                    ssCode = 200
                End If

                Dim RS As New ADODB.Recordset
                Dim SQL As New System.Text.StringBuilder
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  S_科目登録")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  S_科目登録.Code = " & ssCode.ToString)
                SQL.AppendLine("  AND S_科目登録.固定コード = " & _lblTemp_0.Text)
                ' The same keyset cursor first checks whether the code exists and then adds the
                ' new record.
                RS.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                Try
                    ' Leaving through Exit Sub on a duplicate still runs both Finally blocks, so
                    ' RS is closed and layout resumes.
                    If RS.EOF = False Then
                        Call MsgBox("「" & _lblTemp_0.Text & " " & _lblTemp_1.Text & "」" & "  は登録済みです。重複して登録することはできません。", MsgBoxStyle.Exclamation, Text)
                        Exit Sub
                    End If

                    RS.AddNew()
                    ' The new ID comes from GetMaxID on the table's ID column, and 事業区分 is stored
                    ' as NULL.
                    RS.Fields("ID").Value = GetMaxID("S_科目登録", "ID")
                    RS.Fields("Code").Value = ssCode
                    RS.Fields("事業区分").Value = System.DBNull.Value
                    RS.Fields("固定コード").Value = _lblTemp_0.Text
                    RS.Fields("Memo").Value = _lblTemp_1.Text
                    RS.Update()

                    Dim nRowPos As Integer
                    ' The new row is appended to the grid directly rather than reloaded, so it
                    ' appears at the end. The selection below still moves to the first row.
                    nRowPos = .Rows.Add()

                    .Rows(nRowPos).Cells(0).Value = _lblTemp_0.Text
                    .Rows(nRowPos).Cells(1).Value = _lblTemp_1.Text


                    If gridList.Rows.Count > 0 Then
                        gridList.Rows(0).Selected = True
                    End If
                    If FormLoadNow = False Then
                        gridList.Focus()
                    End If
                Finally
                    RS.Close()
                End Try
            Finally
                gridList.ResumeLayout()
            End Try

        End With
	End Sub

    Private Sub frmMon_Check_1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        FormLoadNow = True

        Me.Text = Me.Text & " - 全区分"
        _lblTemp_0.Tag = "label"
        _lblTemp_1.Tag = "label"

        ' Checking button 0 raises its CheckedChanged event, which loads the Code 100 list while
        ' FormLoadNow is still True.
        _optSwitch_0.Checked = True

        FormLoadNow = False

        TargetForm = Me

        TargetForm = Nothing
    End Sub

    ''' <summary>
    ''' Clears the grid and refills it with every record of the selected group: 固定コード goes in the
    ''' first column and Memo in the second. For example, with button 1 checked the query filters on
    ''' Code = 200. The first row is then selected, and the grid gets focus only after Load has
    ''' finished.
    ''' </summary>
    Private Sub viewGrid()
        Cursor.Current = Cursors.WaitCursor

        gridList.SuspendLayout()
        Dim nCount As Short
        Try
            gridList.Rows.Clear()


            Dim RS As New ADODB.Recordset
            Dim SQL As New System.Text.StringBuilder

            If _optSwitch_0.Checked = True Then
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  S_科目登録")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  Code = 100")
            Else
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  S_科目登録")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  Code = 200")
            End If
            RS.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            Try
                If RS.EOF = False Then
                    With gridList
                        Dim nRowPos As Integer
                        While RS.EOF = False
                            nRowPos = .Rows.Add()

                            .Rows(nRowPos).Cells(0).Value = RS.Fields("固定コード").Value.ToString
                            .Rows(nRowPos).Cells(1).Value = RS.Fields("Memo").Value.ToString


                            RS.MoveNext()
                            nCount = nCount + 1

                        End While
                    End With
                End If
            Finally
                RS.Close()
            End Try


            If gridList.Rows.Count > 0 Then
                gridList.Rows(0).Selected = True
            End If
            If FormLoadNow = False Then
                gridList.Focus()
            End If

        Finally
            ' Runs even if the query fails, so the wait cursor and suspended layout are always
            ' restored.
            Cursor.Current = Cursors.Default
            gridList.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Each switch raises CheckedChanged on both buttons. Only the one becoming checked acts, so
    ''' the grid reloads once per switch.
    ''' </summary>
    Private Sub _optSwitch_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _optSwitch_0.CheckedChanged

        Dim RB As RadioButton = sender
        If RB.Checked = True Then
            RB.BackColor = Color.DarkGreen
            RB.ForeColor = Color.White
            _optSwitch_1.BackColor = SystemColors.Control
            _optSwitch_1.ForeColor = SystemColors.ControlText
            Call viewGrid()
        End If

    End Sub

    Private Sub _optSwitch_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _optSwitch_1.CheckedChanged

        ' Mirrors the handler for button 0, with the colors reversed.
        Dim RB As RadioButton = sender
        If RB.Checked = True Then
            RB.BackColor = Color.DarkGreen
            RB.ForeColor = Color.White
            _optSwitch_0.BackColor = SystemColors.Control
            _optSwitch_0.ForeColor = SystemColors.ControlText
            Call viewGrid()
        End If

    End Sub

    Private Sub frmMon_Check_1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub


    Private Sub frmMon_Check_1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' When a form owns this one, the owner is repainted on every move.
        If Me.Owner Is Nothing = False Then
            Me.Owner.Refresh()
        End If
    End Sub
End Class
