' Shows a year grid of facilities and their accounting categories, and colours each month cell
' that has balance data. On load, DispGrid first has SetGridCaption build fifteen columns. It then
' fills rows from M_施設情報: one name row per facility, followed by an indented row for each category
' whose code is above zero, with both codes kept in two hidden columns. Next it reads each
' distinct facility, category and month from M_残高 and passes them to DispGridColor, which finds
' the rows whose hidden codes match and paints that month's cell. Load also disables the main
' form's left menu, Shown stretches the form over the MDI client area, and FormClosed resets the
' parent's menu index.
Option Strict Off
Option Explicit On
Friend Class frmInf_Processed
    Inherits System.Windows.Forms.Form
    '使用上の注意
    'フォーム：StartPositionプロパティは
    '         「Manual」をセットして使用する

    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        ' Dispose follows Close so the form's resources are released as soon as the button is
        ' pressed.
        Me.Close() : Me.Dispose()
    End Sub

    Private Sub frmInf_Processed_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The Finally puts the form at the parent's top-left corner even if loading the grid
        ' throws.
        Try
            'ダブルバッファリング
            Call EnableDoubleBuffering(dataGridViewStatus)

            '進捗状況表示
            Call DispGrid()


            'ソートの禁止
            Dim col As DataGridViewColumn
            ' Sorting is turned off because DispGridColor and the row layout depend on each
            ' category row staying under its facility row; a user sort would break that grouping.
            For Each col In dataGridViewStatus.Columns
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            'メニューを使用不可
            MDIFormMain.PanelLeftMenu.Enabled = False
            ' MaxMDIChild is a shared flag that is only set here; its effect lies outside this
            ' form.
            MaxMDIChild = True
        Finally
            Me.Location = New Point(0, 0)
        End Try

    End Sub
    Private Sub DispGrid()

        ' Drawing is suspended until the Finally at the end, which turns it back on and resets the
        ' cursor even when a query fails.
        Cursor.Current = Cursors.WaitCursor
        Call SetRedraw(dataGridViewStatus.Handle, 0)
        ' Cutting the grid to one column removes the old columns, so SetGridCaption adds columns 1
        ' to 14 fresh.
        dataGridViewStatus.ColumnCount = 1

        Try
            Call SetGridCaption()

            'データの取り込み処理
            Dim officeNum, BussNum, PaintMonth As String
            Dim i As Integer

            Dim sqlText As New System.Text.StringBuilder
            sqlText.AppendLine("SELECT")
            sqlText.AppendLine("  *")
            sqlText.AppendLine("FROM")
            sqlText.AppendLine("  M_施設情報")
            sqlText.AppendLine("ORDER BY")
            sqlText.AppendLine("  M_施設情報.Code,")
            sqlText.AppendLine("  M_施設情報.経理区分Code")

            Dim OfficeRs As New ADODB.Recordset
            ' Keyset cursor, read-only, ordered by facility code then category code, so all
            ' records of one facility arrive together with their rows in order.
            OfficeRs.Open(sqlText.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly) '施設リスト
            sqlText = New System.Text.StringBuilder
            sqlText.AppendLine("SELECT")
            sqlText.AppendLine("  COUNT(*) AS RecordCount")
            sqlText.AppendLine("FROM")
            sqlText.AppendLine("  M_施設情報")
            Dim orRs As New ADODB.Recordset
            ' The total record count sizes the grid before the loop. For example, facility 1 with
            ' categories 0, 1 and 2 gives three records and three rows: its name row plus two
            ' category rows.
            orRs.Open(sqlText.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly) '事業区分数を得る

            Try
                If OfficeRs.EOF = False Then
                    dataGridViewStatus.RowCount = CInt(orRs.Fields("RecordCount").Value) + 1
                    Dim svSisetsu As Integer = 0
                    i = 0
                    Do Until OfficeRs.EOF
                        ' svSisetsu starts at 0, so a facility whose Code is 0 gets no name row.
                        If svSisetsu <> OfficeRs.Fields("Code").Value Then '施設データが変わった
                            svSisetsu = OfficeRs.Fields("Code").Value
                            '施設名，経理区分（施設全体）の取り込み
                            dataGridViewStatus.Rows.Item(i).Cells(0).Value = OfficeRs.Fields("施設名").Value.ToString
                            i = i + 1
                            dataGridViewStatus.RowCount = dataGridViewStatus.RowCount + 1
                        End If
                        ' A category code of 0 gets no row of its own; the facility name row
                        ' stands in for it.
                        If OfficeRs.Fields("経理区分Code").Value > 0 Then '施設別経理区分ごとの取り込み
                            dataGridViewStatus.Rows.Item(i).Cells(0).Value = "　　" & OfficeRs.Fields("経理区分名").Value.ToString
                            ' Both codes carry the same two-space prefix as the visible name.
                            ' DispGridColor passes each cell value through Trim before comparing
                            ' it with the plain code.
                            dataGridViewStatus.Rows.Item(i).Cells(13).Value = "　　" & OfficeRs.Fields("Code").Value.ToString
                            dataGridViewStatus.Rows.Item(i).Cells(14).Value = "　　" & OfficeRs.Fields("経理区分Code").Value.ToString
                            i = i + 1
                        End If
                        OfficeRs.MoveNext()
                    Loop
                End If
            Finally
                OfficeRs.Close()
                orRs.Close()
            End Try

            '完了分取得
            sqlText = New System.Text.StringBuilder
            sqlText.AppendLine("SELECT")
            sqlText.AppendLine("  M_残高.施設Code,")
            sqlText.AppendLine("  M_残高.事業区分,")
            sqlText.AppendLine("  M_残高.Month")
            sqlText.AppendLine("FROM")
            sqlText.AppendLine("  M_残高")
            sqlText.AppendLine("GROUP BY")
            sqlText.AppendLine("  M_残高.施設Code,")
            sqlText.AppendLine("  M_残高.事業区分,")
            sqlText.AppendLine("  M_残高.Month")
            sqlText.AppendLine("ORDER BY")
            sqlText.AppendLine("  M_残高.施設Code,")
            sqlText.AppendLine("  M_残高.事業区分,")
            sqlText.AppendLine("  M_残高.Month")

            Dim kanRs As New ADODB.Recordset
            ' A forward-only cursor is enough because the results are read once, in order.
            kanRs.Open(sqlText.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                If kanRs.EOF = False Then
                    Do Until kanRs.EOF
                        officeNum = kanRs.Fields("施設Code").Value.ToString
                        BussNum = kanRs.Fields("事業区分").Value.ToString
                        PaintMonth = kanRs.Fields("Month").Value.ToString
                        ' A null field becomes an empty string through ToString, so any triple
                        ' with a missing part is skipped instead of being coloured.
                        If officeNum <> "" And BussNum <> "" And PaintMonth <> "" Then
                            ' The three strings are converted to Integer to fit DispGridColor's
                            ' parameters, which Option Strict Off allows.
                            Call DispGridColor(officeNum, BussNum, PaintMonth)
                        End If
                        kanRs.MoveNext()
                    Loop

                End If
            Finally
                kanRs.Close()
            End Try

        Finally
            Call SetRedraw(dataGridViewStatus.Handle, 1)
            dataGridViewStatus.Refresh()
            Cursor.Current = Cursors.Default
        End Try


    End Sub
    Private Sub SetGridCaption()
        '表項目の設定

        '処理中にスクロールバーが表示されないようにロック
        dataGridViewStatus.SuspendLayout()
        Try
            dataGridViewStatus.RowTemplate.Height = 20

            ' Column 0 holds the name, columns 1 to 12 hold April through March, and hidden
            ' columns 13 and 14 hold the facility code and category code that DispGridColor
            ' matches on.
            dataGridViewStatus.ColumnCount = 15
            dataGridViewStatus.Columns(0).HeaderText = "施設　経理区分名"
            dataGridViewStatus.Columns(0).Width = 150
            dataGridViewStatus.Columns(1).HeaderText = "4月"
            dataGridViewStatus.Columns(1).Width = 43
            dataGridViewStatus.Columns(2).HeaderText = "5月"
            dataGridViewStatus.Columns(2).Width = 43
            dataGridViewStatus.Columns(3).HeaderText = "6月"
            dataGridViewStatus.Columns(3).Width = 43
            dataGridViewStatus.Columns(4).HeaderText = "7月"
            dataGridViewStatus.Columns(4).Width = 43
            dataGridViewStatus.Columns(5).HeaderText = "8月"
            dataGridViewStatus.Columns(5).Width = 43
            dataGridViewStatus.Columns(6).HeaderText = "9月"
            dataGridViewStatus.Columns(6).Width = 43
            dataGridViewStatus.Columns(7).HeaderText = "10月"
            dataGridViewStatus.Columns(7).Width = 43
            dataGridViewStatus.Columns(8).HeaderText = "11月"
            dataGridViewStatus.Columns(8).Width = 43
            dataGridViewStatus.Columns(9).HeaderText = "12月"
            dataGridViewStatus.Columns(9).Width = 43
            dataGridViewStatus.Columns(10).HeaderText = "1月"
            dataGridViewStatus.Columns(10).Width = 43
            dataGridViewStatus.Columns(11).HeaderText = "2月"
            dataGridViewStatus.Columns(11).Width = 43
            dataGridViewStatus.Columns(12).HeaderText = "3月"
            dataGridViewStatus.Columns(12).Width = 43
            dataGridViewStatus.Columns(13).HeaderText = "施設Code"
            ' The least width (MinimumWidth 5): .NET raises a smaller Width to it, Mono throws.
            dataGridViewStatus.Columns(13).Width = 5
            dataGridViewStatus.Columns(13).Visible = False
            dataGridViewStatus.Columns(14).HeaderText = "事業区分"
            dataGridViewStatus.Columns(14).Width = 5
            dataGridViewStatus.Columns(14).Visible = False
        Finally
            '解除
            dataGridViewStatus.ResumeLayout()
        End Try

    End Sub
    ''' <summary>
    ''' Scans every grid row, so a triple that matches no row paints nothing. A month outside 1 to
    ''' 12 falls through the Select and paints nothing either.
    ''' </summary>
    Private Sub DispGridColor(ByRef OfficeNum As Integer, ByRef BussinessNum As Integer, ByRef PaintMonth As Integer)

        '完了行に着色
        With dataGridViewStatus
            For r As Integer = 0 To .RowCount - 1
                ' Only category rows fill columns 13 and 14, so name rows never match here.
                If Trim(dataGridViewStatus.Item(13, r).Value) = CStr(OfficeNum) And Trim(dataGridViewStatus.Item(14, r).Value) = CStr(BussinessNum) Then
                    ' The month becomes a column in a year that starts in April: April (4) goes to
                    ' column 1 and January (1) to column 10. In general the column is (month + 8)
                    ' Mod 12 + 1; for example, March gives 11 Mod 12 + 1 = 12.
                    Select Case PaintMonth
                        Case 1
                            dataGridViewStatus.Item(10, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
                        Case 2
                            dataGridViewStatus.Item(11, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
                        Case 3
                            dataGridViewStatus.Item(12, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
                        Case 4
                            dataGridViewStatus.Item(1, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
                        Case 5
                            dataGridViewStatus.Item(2, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
                        Case 6
                            dataGridViewStatus.Item(3, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
                        Case 7
                            dataGridViewStatus.Item(4, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
                        Case 8
                            dataGridViewStatus.Item(5, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
                        Case 9
                            dataGridViewStatus.Item(6, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
                        Case 10
                            dataGridViewStatus.Item(7, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
                        Case 11
                            dataGridViewStatus.Item(8, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
                        Case 12
                            dataGridViewStatus.Item(9, r).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
                    End Select
                End If
            Next
        End With

    End Sub

    Private Sub frmInf_Processed_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        eventArgs.Cancel = Cancel
    End Sub


    ''' <summary>
    ''' This runs after Load, when MdiParent is set, so the form can take the full client area.
    ''' </summary>
    Private Sub frmInf_Processed_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        'MDI子ウィンドウのサイズ、位置を親のClientRectangleにあわせる
        Dim mdiClient As System.Windows.Forms.MdiClient = GetMdiClient(MdiParent)

        ' Without an MDI client, the form keeps its designer size.
        If Not mdiClient Is Nothing Then
            Location = New Point(0, 0)
            Size = mdiClient.ClientRectangle.Size
        End If
    End Sub

    Private Sub frmInf_Processed_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The menu index is reset only when the parent is MDIFormMain.
        If TypeOf (MdiParent) Is MDIFormMain Then
            CType(MdiParent, MDIFormMain).ResetMenuIndex = -1
        End If
    End Sub

End Class
