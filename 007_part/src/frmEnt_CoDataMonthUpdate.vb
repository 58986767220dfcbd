' Lets the user set, for each row of M_施設経理区分, the 一括月次更新 flag and save it. On load,
' ViewKeiriKubun fills gridList with one row per record, keeping the loaded flag in column 3
' beside the editable checkbox in column 2. Saving runs one parameterised UPDATE per row, then
' copies column 2 into column 3. Closing compares the two columns and asks before discarding
' edits.
Imports ADODB
Imports System.Text

Partial Public Class frmEnt_CoDataMonthUpdate

    ''' <summary>
    ''' Names the four grid columns in index order 0 to 3, the indices the code below reads cells
    ''' by.
    ''' </summary>
    Private Enum enumGrid
        ID
        Name
        Ikkatu
        OrgIkkatu
    End Enum

    Private Sub comClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub comUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comUpdate.Click

        Dim SQL As StringBuilder = New StringBuilder

        SQL.AppendLine("UPDATE M_施設経理区分 SET")
        SQL.AppendLine("  一括月次更新 = @一括月次更新")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Code = @Code")

        Dim oCMD As Command = New CommandClass
        With oCMD
            .ActiveConnection = DB
            .CommandText = SQL.ToString

            ' Parameters are appended in the same order as their placeholders appear in the SQL
            ' text.
            .Parameters.Append(.CreateParameter("@一括月次更新", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput))
            .Parameters.Append(.CreateParameter("@Code", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput))
        End With

        Try
            For Each r As DataGridViewRow In gridList.Rows
                Dim c As DataGridViewCheckBoxCell = CType(r.Cells(2), DataGridViewCheckBoxCell)
                oCMD.Parameters("@Code").Value = r.Cells(0).Value
                ' A ticked box is stored as 1 and an unticked one as 0.
                Dim bSelected As Boolean = CBool(r.Cells(2).Value)
                If bSelected Then
                    oCMD.Parameters("@一括月次更新").Value = 1
                Else
                    oCMD.Parameters("@一括月次更新").Value = 0
                End If

                ' Every row is written, changed or not. If one fails, the rows already written
                ' stay updated and the form stays open.
                oCMD.Execute()

                ' Marks the row as saved so CheckDataGridChanged no longer counts it as changed.
                r.Cells(3).Value = r.Cells(2).Value
            Next r

            ' Setting DialogResult closes the form. Since every row now matches its saved copy,
            ' FormClosing shows no prompt.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(Me, _
                            "登録に失敗しました。" & vbCrLf & ex.Message, _
                            Me.Text, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
        End Try

    End Sub

    Private Function CheckDataGridChanged() As Boolean
        CheckDataGridChanged = False

        For Each r As DataGridViewRow In gridList.Rows
            ' Compares the current checkbox with the value loaded from the database. The first
            ' difference returns True.
            If (r.Cells(2).Value <> r.Cells(3).Value) Then
                CheckDataGridChanged = True
                Exit Function
            End If
        Next r
    End Function

    Private Sub frmEnt_CoDataMonthUpdate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If CheckDataGridChanged() Then
            ' Answering No cancels the close. Yes closes the form and drops the edits.
            If MessageBox.Show(Me, _
                               "データは変更されています。" & vbCrLf & _
                               "キャンセルしてこの画面を閉じますか？", _
                               Me.Text, _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then e.Cancel = True
        End If
    End Sub

    Private Sub frmEnt_CoDataMonthUpdate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ViewKeiriKubun()
    End Sub

    Private Sub ViewKeiriKubun()
        Cursor = Cursors.WaitCursor
        Try
            Dim SQL As StringBuilder = New StringBuilder

            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_施設経理区分")
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  Code")

            Dim R As Recordset = New RecordsetClass

            R.Open(SQL.ToString, ModuleZaimu.DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                Do Until R.EOF
                    Dim r_Grid As DataGridViewRow = New DataGridViewRow
                    r_Grid.CreateCells(gridList)

                    r_Grid.Cells(0).Value = CInt(R.Fields("Code").Value)
                    r_Grid.Cells(1).Value = R.Fields("区分名").Value.ToString
                    ' A non-numeric value, such as Null, becomes 0 and so False. Any nonzero
                    ' number, for example 2, becomes True.
                    r_Grid.Cells(2).Value = CBool(If(IsNumeric(R.Fields("一括月次更新").Value), CInt(R.Fields("一括月次更新").Value), 0))
                    ' Keeps the loaded value for later change detection.
                    r_Grid.Cells(3).Value = r_Grid.Cells(2).Value

                    gridList.Rows.Add(r_Grid)
                    R.MoveNext()
                Loop
            Finally
                ' Closes the recordset even if reading a row fails.
                R.Close()
            End Try

            If gridList.Rows.Count > 0 Then
                ' Puts focus on the first row's checkbox, but only when rows exist.
                gridList.CurrentCell = gridList.Rows.Item(0).Cells(2)
            End If
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
