' Builds the column index enums and grid settings structure, draws box borders on the amount and
' total labels, and handles grid, comment box, close, copy and print events for dgMibaraiIkkatu.
' The copy flow runs comCopy_Click, then SetGdvCopyLast. SetGdvCopyLast picks a connection (the
' current DB, a previous-year .mdb, or the one from CheckMibaraiZennendo) and reads the batch with
' the highest 未払No. From it, it rebuilds the grid, updDgvList, iniUpdDgvList and
' autoCompleteSource, and sets _updMiNo. FormClosing and PrintShiharaiShokoGyoshaSelect then pass
' _updMiNo, or a value from updDgvList, to MibaraiMeisaiCheckClass to warn about zero amounts.
Option Strict Off
Option Explicit On 
Imports VBReport7
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports System.Text
Partial Public Class frmIpt_MibaraiIkkatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values follow declaration order: No is 0, GyoshaKoteiCode 1, KamokuKoteiCode 2.
    ''' </summary>
    Public Enum IdxResitColumn
        No = 0
        GyoshaKoteiCode
        KamokuKoteiCode
    End Enum
    ''' <summary>
    ''' DenpyoSakuseiZumi is 0 and ShokikaZumi is 1, by declaration order.
    ''' </summary>
    Public Enum TorokuType
        DenpyoSakuseiZumi
        ShokikaZumi
    End Enum
    ''' <summary>
    ''' Holds one grid column's setup: its name, whether it is shown, whether it can be edited, and
    ''' the IME mode for input.
    ''' </summary>
    Private Structure stMibaraiGrid
        Dim ColumnName As String
        Dim Visible As Boolean
        Dim Edit As Boolean
        Dim Ime As ImeMode
        Sub New(ByVal _columnName As String, ByVal _visible As Boolean, _
                ByVal _edit As Boolean, ByVal _imeMode As ImeMode)
            ColumnName = _columnName
            Visible = _visible
            Edit = _edit
            Ime = _imeMode
        End Sub
    End Structure
    ''' <summary>
    ''' Column positions in dgMibaraiIkkatu, from RowID at 0 to Tekiyo at 7. dgMibaraiIkkatu.Item
    ''' and CurrentCell.ColumnIndex use these numbers directly, so the order must match the grid's
    ''' column order.
    ''' </summary>
    Private Enum IdxDgvCellColumn
        RowID = 0
        GyoshaCode
        GyoshaMei
        KeiriKubun
        KamokuCode
        KamokuMei
        Kingaku
        Tekiyo
    End Enum

    ''' <summary>
    ''' Draws a 1-pixel dark green top, left and bottom edge from VisibleClipBounds. On a full
    ''' repaint that is the label's client area. The bottom line sits at Bottom - 1 because a line
    ''' at Bottom would fall outside the clip: for a 20-pixel-high label, rows 0 to 19 are visible,
    ''' so the line is drawn at 19.
    ''' </summary>
    Private Sub LabelKingakuTitle_Paint(sender As Object, e As PaintEventArgs) Handles LabelKingakuTitle.Paint
        ' 境界線の描画
        Dim gs As Graphics = e.Graphics
        ' Using disposes the pen after each paint, so no GDI pen builds up across repeated Paint
        ' events.
        Using _pn As New Pen(Color.DarkGreen, 1)
            '左境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Top, _
                     gs.VisibleClipBounds.Right, _
                     gs.VisibleClipBounds.Top)
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Top, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Bottom)
            '下境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Bottom - 1, _
                     gs.VisibleClipBounds.Right, _
                     gs.VisibleClipBounds.Bottom - 1)
        End Using
    End Sub

    ''' <summary>
    ''' Same top, left and bottom edges as LabelKingakuTitle_Paint, with no right edge.
    ''' </summary>
    Private Sub lblTotalPriceA_Paint(sender As Object, e As PaintEventArgs) Handles lblTotalPriceA.Paint
        ' 境界線の描画
        Dim gs As Graphics = e.Graphics
        Using _pn As New Pen(Color.DarkGreen, 1)
            '左境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Top, _
                     gs.VisibleClipBounds.Right, _
                     gs.VisibleClipBounds.Top)
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Top, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Bottom)
            '下境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Bottom - 1, _
                     gs.VisibleClipBounds.Right, _
                     gs.VisibleClipBounds.Bottom - 1)
        End Using
    End Sub

    ''' <summary>
    ''' Draws only the left and bottom edges; this label gets no top line.
    ''' </summary>
    Private Sub lblTotalA_Paint(sender As Object, e As PaintEventArgs) Handles lblTotalA.Paint
        ' 境界線の描画
        Dim gs As Graphics = e.Graphics
        Using _pn As New Pen(Color.DarkGreen, 1)
            '左境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Top, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Bottom)
            '下境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Bottom - 1, _
                     gs.VisibleClipBounds.Right, _
                     gs.VisibleClipBounds.Bottom - 1)
        End Using
    End Sub

    ''' <summary>
    ''' Same three edges (top, left, bottom) as lblTotalPriceA_Paint.
    ''' </summary>
    Private Sub lblTotalPriceB_Paint(sender As Object, e As PaintEventArgs) Handles lblTotalPriceB.Paint
        ' 境界線の描画
        Dim gs As Graphics = e.Graphics
        Using _pn As New Pen(Color.DarkGreen, 1)
            '左境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Top, _
                     gs.VisibleClipBounds.Right, _
                     gs.VisibleClipBounds.Top)
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Top, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Bottom)
            '下境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Bottom - 1, _
                     gs.VisibleClipBounds.Right, _
                     gs.VisibleClipBounds.Bottom - 1)
        End Using
    End Sub

    ''' <summary>
    ''' Left and bottom edges only, the same as lblTotalA_Paint.
    ''' </summary>
    Private Sub lblTotalB_Paint(sender As Object, e As PaintEventArgs) Handles lblTotalB.Paint
        ' 境界線の描画
        Dim gs As Graphics = e.Graphics
        Using _pn As New Pen(Color.DarkGreen, 1)
            '左境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Top, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Bottom)
            '下境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Bottom - 1, _
                     gs.VisibleClipBounds.Right, _
                     gs.VisibleClipBounds.Bottom - 1)
        End Using
    End Sub

    ''' <summary>
    ''' Adds a right edge to the top, left and bottom lines, which closes the box. It is drawn at
    ''' Right - 1 for the same clip reason as the bottom line.
    ''' </summary>
    Private Sub lblTotalPriceC_Paint(sender As Object, e As PaintEventArgs) Handles lblTotalPriceC.Paint
        ' 境界線の描画
        Dim gs As Graphics = e.Graphics
        Using _pn As New Pen(Color.DarkGreen, 1)
            '左境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Top, _
                     gs.VisibleClipBounds.Right, _
                     gs.VisibleClipBounds.Top)
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Top, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Bottom)
            '下境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Bottom - 1, _
                     gs.VisibleClipBounds.Right, _
                     gs.VisibleClipBounds.Bottom - 1)
            '右境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Right - 1, _
                     gs.VisibleClipBounds.Top, _
                     gs.VisibleClipBounds.Right - 1, _
                     gs.VisibleClipBounds.Bottom)
        End Using
    End Sub

    ''' <summary>
    ''' Left, bottom and right edges, with no top line.
    ''' </summary>
    Private Sub lblTotalC_Paint(sender As Object, e As PaintEventArgs) Handles lblTotalC.Paint
        ' 境界線の描画
        Dim gs As Graphics = e.Graphics
        Using _pn As New Pen(Color.DarkGreen, 1)
            '左境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Top, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Bottom)
            '下境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Left, _
                     gs.VisibleClipBounds.Bottom - 1, _
                     gs.VisibleClipBounds.Right, _
                     gs.VisibleClipBounds.Bottom - 1)
            '右境界
            gs.DrawLine(_pn, _
                     gs.VisibleClipBounds.Right - 1, _
                     gs.VisibleClipBounds.Top, _
                     gs.VisibleClipBounds.Right - 1, _
                     gs.VisibleClipBounds.Bottom)
        End Using
    End Sub

    ''' <summary>
    ''' Keeps focus in the cell once for each error flag that is set. The flag is cleared as the
    ''' cancel is applied, so the next validation passes unless a flag is set again. If both flags
    ''' are set, only GyosyaKamokuError is cleared now, and KamokuKamokuError cancels the next
    ''' validation.
    ''' </summary>
    Private Sub dgMibaraiIkkatu_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgMibaraiIkkatu.CellValidating

        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        If (GyosyaKamokuError IsNot Nothing) Then
            GyosyaKamokuError = Nothing
            e.Cancel = True
        ElseIf (KamokuKamokuError IsNot Nothing) Then
            KamokuKamokuError = Nothing
            e.Cancel = True
        Else
        End If

    End Sub

    ''' <summary>
    ''' Asks only when IsMibaraiModified is True. Answering No to the first question, which defaults
    ''' to No, keeps the form open. On Yes, the zero-amount check runs for batch _updMiNo, and
    ''' answering No to that second question also cancels the close.
    ''' </summary>
    Private Sub frmIpt_MibaraiIkkatu_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim ck As New MibaraiMeisaiCheckClass
        If (IsMibaraiModified = True) Then
            If (MessageBox.Show(Me, "未払入力は変更されています。" & vbCrLf & _
                           "変更されたデータはキャンセルされます。よろしいですか？", _
                           Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No) Then
                e.Cancel = True
            ElseIf ck.IsKingakuZERO(_updMiNo) Then
                If (MessageBox.Show(Me, "金額に ０円 が含まれています。よろしいですか？", _
                              Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                              MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No) Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts every cell of the row being left back to the grid's default colours. The selection
    ''' colours are set to Color.Empty so they fall back to the inherited style instead of keeping
    ''' per-cell overrides.
    ''' </summary>
    Private Sub dgMibaraiIkkatu_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgMibaraiIkkatu.RowLeave
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        ' SuspendLayout and ResumeLayout group the per-cell style changes into one layout pass.
        dgv.SuspendLayout()
        For Each dgvc As DataGridViewCell In dgv.Rows(e.RowIndex).Cells
            dgvc.Style.BackColor = dgv.DefaultCellStyle.BackColor
            dgvc.Style.ForeColor = dgv.DefaultCellStyle.ForeColor
            dgvc.Style.SelectionBackColor = System.Drawing.Color.Empty
            dgvc.Style.SelectionForeColor = System.Drawing.Color.Empty
        Next
        dgv.ResumeLayout()
    End Sub

    Private Sub dgMibaraiIkkatu_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgMibaraiIkkatu.CellMouseDown
        ' Remembers the clicked row index for use elsewhere in the form. A click on the column
        ' header gives -1.
        RowCellClick = e.RowIndex
    End Sub

    ''' <summary>
    ''' Turns Enter into Tab so Enter moves focus to the next control. Other keys go through
    ''' ClassStrings.InputMaxLength. Any result of 0 becomes Chr(0) with Handled set, so the key is
    ''' dropped.
    ''' </summary>
    Private Sub txtCmt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCmt.KeyPress
        Dim currentText As TextBox = DirectCast(sender, TextBox)
        Dim keyAscii As Short
        keyAscii = CShort(Asc(e.KeyChar))
        If keyAscii = ASCII_ENTER Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            ' Setting 0 here makes the Enter key itself be swallowed after the Tab is sent.
            keyAscii = 0
        Else
            keyAscii = ClassStrings.InputMaxLength(currentText, keyAscii)
        End If
        e.KeyChar = Chr(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Tells the copy dialog whether the grid already holds data before showing it. Only a copy
    ''' that returns True marks the form as modified. _nowMaxRowId is reset from the row count after
    ''' any OK, for example 5 after five rows are copied.
    ''' </summary>
    Private Sub comCopy_Click(sender As Object, e As EventArgs) Handles comCopy.Click
        Dim cfd As New frmIpt_MibaraiIkkatuComCopy
        cfd.HasInputGdvData = HasGrdInputData(Me.dgMibaraiIkkatu)
        If (DialogResult.OK = cfd.ShowDialog(Me)) Then
            If SetGdvCopyLast() Then
                IsMibaraiModified = True
            End If
            _nowMaxRowId = dgMibaraiIkkatu.Rows.Count()
        End If
    End Sub

    ''' <summary>
    ''' Returns True at the first row for which chkGrEmptyLine is True. An empty grid returns False.
    ''' </summary>
    Private Function HasGrdInputData(ByVal dgv As DataGridView) As Boolean
        For Each dgvr As DataGridViewRow In dgv.Rows
            If chkGrEmptyLine(dgvr) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Replaces the grid with the rows of the latest batch and returns True only when at least one
    ''' row was read. Amounts are not carried over. The grid, both lists and autoCompleteSource are
    ''' cleared before the query, so an empty or failed read leaves them empty.
    ''' </summary>
    Private Function SetGdvCopyLast() As Boolean

        Dim Success As Boolean = False      '  11/08/05
        Dim mibaraiNonData As Boolean = False
        iniUpdDgvList = New List(Of MibaraiIkkatuEntryClass)
        updDgvList = New List(Of MibaraiIkkatuEntryClass)

        Dim tmpDB As Connection
        Dim rs As Recordset
        Dim updMiNo As Integer
        ' In the NextDB case, the connection comes from CheckMibaraiZennendo. updMiNo, as it
        ' stands after that call, decides numbering: zero or less means the new batch starts at 1.
        If DBSelectStatus = enumDBSelect.NextDB Then
            Dim ckZennen As New MibaraiMeisaiCheckClass
            tmpDB = ckZennen.CheckMibaraiZennendo(updMiNo)
            If updMiNo <= 0 Then
                mibaraiNonData = True
            End If
        Else
            Dim ck As New MibaraiMeisaiCheckClass
            Dim rslt As Integer = ck.CheckZenkaiMibarai(MibaraiKeiriKubun, DB)
            ' With no earlier batch in the current DB, the previous year's file next to it is
            ' tried. For example, mdbName C:\d\acc.mdb with OperateYear 10 gives C:\d\acc9.mdb.
            If (rslt) <= 0 Then       '前回の未払情報がないとき
                Dim zenkaiMdb As String = System.IO.Path.GetDirectoryName(mdbName) & "\" & _
                                                      System.IO.Path.GetFileNameWithoutExtension(mdbName) & _
                                              (OperateYear - 1).ToString() & ".mdb"
                If System.IO.File.Exists(zenkaiMdb) Then
                    tmpDB = New ADODB.Connection()
                    Call DBOpen(tmpDB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & zenkaiMdb)
                Else
                    ' If that file is missing, the current DB is queried anyway.
                    tmpDB = DB
                End If

            Else
                tmpDB = DB
            End If
        End If

        autoCompleteSource.Clear()
        ' Redraw stays off while rows are cleared and added. The outer Finally turns it back on
        ' even if the query throws.
        SetRedraw(dgMibaraiIkkatu.Handle, 0)
        dgMibaraiIkkatu.Rows.Clear()
        Try
            Dim sql As New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("  ((M_月次一括未払")
            sql.AppendLine("  INNER JOIN M_月次一括未払入力明細 ON M_月次一括未払.未払No = M_月次一括未払入力明細.未払No)")
            sql.AppendLine("  LEFT JOIN M_科目 AS M_科目_L ON")
            sql.AppendLine("   (M_月次一括未払入力明細.貸方科目コード = M_科目_L.科目コード)")
            sql.AppendLine("   AND (M_月次一括未払入力明細.貸方固定コード = M_科目_L.固定コード))")
            sql.AppendLine("  LEFT JOIN M_科目 AS M_科目_R ON")
            sql.AppendLine("   (M_月次一括未払入力明細.借方科目コード = M_科目_R.科目コード)")
            sql.AppendLine("   AND (M_月次一括未払入力明細.借方固定コード = M_科目_R.固定コード)")
            sql.AppendLine("WHERE")
            ' Only the batch with the largest 未払No in the chosen database is read.
            sql.AppendLine("  M_月次一括未払.未払No = (SELECT MAX(未払No) FROM M_月次一括未払)")
            ' Both conditions test columns from the LEFT JOINs. A detail row whose 科目 is not found
            ' has NULL there and is dropped, so only rows whose codes resolve on both sides for
            ' MibaraiKeiriKubun are copied.
            sql.AppendLine("   AND M_科目_L.事業区分 = " & MibaraiKeiriKubun)
            sql.AppendLine("   AND M_科目_R.事業区分 = " & MibaraiKeiriKubun)
            sql.AppendLine("ORDER BY")
            ' Rows are numbered 1, 2, 3 and so on in 貸方科目コード order.
            sql.AppendLine("  貸方科目コード")

            rs = New ADODB.Recordset
            rs.Open(sql.ToString(), tmpDB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If Not (rs.EOF) Then
                    Dim rowID As Int32 = 1
                    Dim MiNo As Int32
                    ' The new batch number is one past the copied one, so a source batch of 7
                    ' yields 8. With no data from the NextDB check, it starts at 1.
                    If mibaraiNonData Then
                        MiNo = 1       ' 11/12/05 未払No１から始める
                    Else
                        MiNo = CInt(rs.Fields("M_月次一括未払.未払No").Value) + 1
                    End If
                    ' _updMiNo is the number that the close and print checks later pass to
                    ' MibaraiMeisaiCheckClass.
                    _updMiNo = MiNo    '  11/12/01
                    ' The header comment is taken from the first row; every row carries the same
                    ' header because a single 未払No is selected.
                    Me.txtCmt.Text = rs.Fields("M_月次一括未払.摘要").Value.ToString()

                    While (Not rs.EOF)
                        Dim mibaraiIkkatuEntry As New MibaraiIkkatuEntryClass
                        Dim cmbItem As New ComboItemClass(CStr(rs.Fields("M_月次一括未払入力明細.事業区分").Value), _
                                               CStr(rs.Fields("事業区分印刷タイトル").Value))

                        mibaraiIkkatuEntry.MiNo = MiNo
                        mibaraiIkkatuEntry.RowID = rowID
                        mibaraiIkkatuEntry.KoteiGyoshaCode = CStr(rs.Fields("貸方固定コード").Value)
                        mibaraiIkkatuEntry.GyoshaCode = CStr(rs.Fields("貸方科目コード").Value)
                        ' For codes other than KAMOKU_FUSAI_SONOTA_JIGYOU, the name loses its 未払い
                        ' prefix, or failing that every 未払, and is then trimmed. For example,
                        ' 未払い電気代 becomes 電気代 and 給食未払 becomes 給食. Names for that one code are kept
                        ' whole.
                        If (mibaraiIkkatuEntry.KoteiGyoshaCode <> ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_JIGYOU) Then    '福祉事業のみ
                            mibaraiIkkatuEntry.GyoshaMei = If(rs.Fields("M_科目_L.科目名").Value.ToString.StartsWith("未払い"), _
                                                        rs.Fields("M_科目_L.科目名").Value.ToString.Replace("未払い", "").Trim, _
                                                        rs.Fields("M_科目_L.科目名").Value.ToString.Replace("未払", "").Trim)
                        Else
                            mibaraiIkkatuEntry.GyoshaMei = rs.Fields("M_科目_L.科目名").Value.ToString  '11/11/02   11/12/29
                        End If
                        mibaraiIkkatuEntry.KeiriKubun = cmbItem
                        mibaraiIkkatuEntry.KoteiKamokuCode = CStr(rs.Fields("借方固定コード").Value)
                        mibaraiIkkatuEntry.KamokuCode = CStr(rs.Fields("借方科目コード").Value)
                        mibaraiIkkatuEntry.KamokuMei = CStr(rs.Fields("M_科目_R.科目名").Value)
                        ' Amounts are reset so the copy brings over payees, accounts and
                        ' descriptions but no money.
                        mibaraiIkkatuEntry.Kingaku = 0
                        mibaraiIkkatuEntry.Tekiyo = rs.Fields("M_月次一括未払入力明細.摘要").Value.ToString()

                        ' autoCompleteSource collects each distinct, non-blank description once.
                        If Not String.IsNullOrEmpty(mibaraiIkkatuEntry.Tekiyo) AndAlso Not autoCompleteSource.Contains(mibaraiIkkatuEntry.Tekiyo) _
                            AndAlso mibaraiIkkatuEntry.Tekiyo <> "" Then
                            autoCompleteSource.Add(mibaraiIkkatuEntry.Tekiyo)
                        End If
                        ' The entry goes into iniUpdDgvList and updDgvList as well as into the
                        ' grid row built from AddNewRowArry, so all three hold the same rows in
                        ' the same order.
                        iniUpdDgvList.Add(mibaraiIkkatuEntry)
                        updDgvList.Add(mibaraiIkkatuEntry)
                        dgMibaraiIkkatu.Rows.Add(mibaraiIkkatuEntry.AddNewRowArry)
                        rowID += 1
                        rs.MoveNext()
                    End While
                    ' Mono opens the cell editor while the first row is added, before its values are
                    ' set; cancelling keeps that empty editor from overwriting the copied code.
                    dgMibaraiIkkatu.CancelEdit()
                    Success = True    '  11/08/05
                End If
            Finally
                ' Closes the recordset even if building a row throws.
                rs.Close()
            End Try
        Finally
            SetRedraw(dgMibaraiIkkatu.Handle, 1)
            dgMibaraiIkkatu.Refresh()
            ' Closes only a previous-year connection opened here. DB itself is never closed, and
            ' neither is the connection returned in the NextDB case.
            If tmpDB IsNot DB AndAlso DBSelectStatus <> enumDBSelect.NextDB AndAlso tmpDB.State <> ADODB.ObjectStateEnum.adStateClosed Then
                tmpDB.Close()
            End If
        End Try
        Return Success
    End Function

    Private Sub comShiharaiShokoPrint_Click(sender As Object, e As System.EventArgs) Handles comShiharaiShokoPrint.Click
        ' The wait cursor, label and progress bar are shown before the check and reset in Finally
        ' even if printing throws.
        Cursor.Current = Cursors.WaitCursor
        '-----20130815-------------------------------
        lblNowCalcu.Visible = True
        ProgressBar1.Visible = True
        '-----20130815-------------------------------
        Dim ck As New MibaraiMeisaiCheckClass
        Try
            ' Printing runs only when the current cell is in the GyoshaCode column and is not
            ' blank. Under Option Strict Off, a Nothing value compares equal to "" and so also
            ' skips printing.
            If dgMibaraiIkkatu.CurrentCell IsNot Nothing AndAlso (dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.GyoshaCode) AndAlso dgMibaraiIkkatu.CurrentCell.Value <> "" Then
                Me.PrintShiharaiShokoGyoshaSelect()
            End If
        '-----20130815-------------------------------
        Finally
            lblNowCalcu.Visible = False
            ProgressBar1.Visible = False
            Cursor.Current = Cursors.Default
        End Try
        '-----20130815-------------------------------
    End Sub

    ''' <summary>
    ''' Records the current row's RowID in _fndRowID, then gets a value from GetRstGyoshaKotei over
    ''' updDgvList. That value is used both for the zero-amount check on batch _updMiNo and for
    ''' ShiharaiShokoPrint. When a zero amount is found, printing goes ahead only if the user
    ''' answers Yes to a prompt that defaults to No.
    ''' </summary>
    Private Sub PrintShiharaiShokoGyoshaSelect()
        Dim print As New MibaraiPrint
        Call IniMibaraiPrint(print)
        Dim ck As New MibaraiMeisaiCheckClass
        _fndRowID = dgMibaraiIkkatu.Item(IdxDgvCellColumn.RowID, dgMibaraiIkkatu.CurrentCell.RowIndex).Value

        Dim rset As Int64 = GetRstGyoshaKotei(updDgvList)
        If ck.IsKingakuGyoshaZERO(_updMiNo, rset) Then
            Dim rslt As Boolean = False
            If (MessageBox.Show(Me, "検索する業者の金額に ０円 が含まれています。よろしいですか？", _
                           Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) Then
                rslt = True
            End If
            If (rslt) Then
                print.ShiharaiShokoPrint(rset)
            End If
        Else
            print.ShiharaiShokoPrint(rset)
        End If
    End Sub

    ''' <summary>
    ''' Refresh repaints each label at once, so its Paint handler redraws the borders after the
    ''' label's contents change.
    ''' </summary>
    Private Sub PaintRefresh()
        lblTotalPriceA.Refresh()
        lblTotalPriceB.Refresh()
        lblTotalPriceC.Refresh()
        lblTotalA.Refresh()
        lblTotalB.Refresh()
        lblTotalC.Refresh()
    End Sub

    ''' <summary>
    ''' For every detail row whose 伝票No最小 is NULL, looks up the 固定コード of the debit and credit 科目コード
    ''' in M_科目 and writes both back by 未払No and RowID. Two prepared commands are reused on every
    ''' row, and all updates share one transaction.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As System.EventArgs)
        Dim sql As New System.Text.StringBuilder
        sql = New System.Text.StringBuilder
        sql.AppendLine("UPDATE M_月次一括未払入力明細 SET")
        sql.AppendLine("  借方固定コード = @借方固定コード,")
        sql.AppendLine("  貸方固定コード = @貸方固定コード")
        sql.AppendLine("WHERE")
        sql.AppendLine("  未払No = @未払No")
        sql.AppendLine("  AND RowID = @RowID")
        Dim updCmd As New ADODB.Command
        updCmd.ActiveConnection = DB
        updCmd.CommandText = sql.ToString()
        Dim prm As New ADODB.Parameter
        prm = updCmd.CreateParameter("@借方固定コード", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)
        updCmd.Parameters.Append(prm)
        prm = updCmd.CreateParameter("@貸方固定コード", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)
        updCmd.Parameters.Append(prm)
        prm = updCmd.CreateParameter("@未払No", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)
        updCmd.Parameters.Append(prm)
        prm = updCmd.CreateParameter("@RowID", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)
        updCmd.Parameters.Append(prm)

        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_科目")
        sql.AppendLine("WHERE")
        sql.AppendLine("  科目コード = @科目コード")
        Dim selCmd As New ADODB.Command
        selCmd.ActiveConnection = DB
        selCmd.CommandText = sql.ToString()
        prm = selCmd.CreateParameter("@科目コード", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)
        selCmd.Parameters.Append(prm)

        ' All row updates commit together. Any error rolls back every row and shows the message.
        DB.BeginTrans()
        Dim rs As Recordset
        Dim kamokuRs As Recordset
        Dim cnt As Integer
        Try
            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_月次一括未払入力明細")
            sql.AppendLine("WHERE")
            sql.AppendLine("  伝票No最小 IS NULL")
            sql.AppendLine("ORDER BY")
            sql.AppendLine("  RowID")
            rs = New ADODB.Recordset
            rs.Open(sql.ToString(), DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            While (Not rs.EOF)
                selCmd.Parameters("@科目コード").Value = rs.Fields("借方科目コード").Value
                ' If a 科目コード has no M_科目 row, the recordset is at EOF and reading 固定コード raises an
                ' error. That error ends in the rollback below.
                kamokuRs = selCmd.Execute()
                Try
                    updCmd.Parameters("@借方固定コード").Value = kamokuRs.Fields("固定コード").Value
                Finally
                    kamokuRs.Close()
                End Try
                selCmd.Parameters("@科目コード").Value = rs.Fields("貸方科目コード").Value
                kamokuRs = selCmd.Execute()
                Try
                    updCmd.Parameters("@貸方固定コード").Value = kamokuRs.Fields("固定コード").Value
                Finally
                    kamokuRs.Close()
                End Try
                updCmd.Parameters("@未払No").Value = rs.Fields("未払No").Value
                updCmd.Parameters("@RowID").Value = rs.Fields("RowID").Value
                ' cnt receives the number of rows affected and is not used further.
                updCmd.Execute(cnt)
                rs.MoveNext()
            End While
            DB.CommitTrans()
        Catch ex As Exception
            DB.RollbackTrans()
            MessageBox.Show(Me, ex.Message)
        Finally
            ' The outer recordset is closed only if it was opened and is still open, whether the
            ' loop committed or rolled back.
            If rs IsNot Nothing AndAlso rs.State <> ADODB.ObjectStateEnum.adStateClosed Then
                rs.Close()
            End If
        End Try
    End Sub

End Class
