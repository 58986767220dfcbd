' Handles the register button for the bulk unpaid grid: it validates the grid rows, then writes
' them inside one database transaction. In new mode every row is inserted under a freshly obtained
' unpaid number. In edit mode the grid rows are reconciled against the list loaded at start, with
' deletes first, then inserts or updates and a header refresh. A final check can roll everything
' back; otherwise the transaction commits and the form is reset.
Option Strict Off
Option Explicit On

Partial Public Class frmIpt_MibaraiIkkatu
    Inherits System.Windows.Forms.Form

    Private WithEvents PanelStatus As System.Windows.Forms.Panel
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents lblNowCalcu As System.Windows.Forms.Label
    Private WithEvents comPrint As System.Windows.Forms.Button
    Private WithEvents comNewMiharai As System.Windows.Forms.Button
    Private WithEvents comKamokuSearch As System.Windows.Forms.Button
    Private WithEvents comInsertRow As System.Windows.Forms.Button
    Private WithEvents comDeleteRow As System.Windows.Forms.Button
    Private WithEvents comEntry As System.Windows.Forms.Button
    Private WithEvents comClose As System.Windows.Forms.Button
    Private WithEvents comCopy As System.Windows.Forms.Button
    Private WithEvents comShiharaiShokoPrint As System.Windows.Forms.Button

    ''' <summary>
    ''' Backing field holds the operation year-month; comEntry_Click sets it from the month combo
    ''' and passes it to every inserted row.
    ''' </summary>
    Public Property MibOprtYearMonth() As Integer
        Get
            Return _mibOprtYearMonth
        End Get
        Set(ByVal value As Integer)
            _mibOprtYearMonth = value
        End Set
    End Property


#Region "入力値のレジスト・データクリア"

    Private Sub comEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comEntry.Click
        Try
            ' Pushes any cell still being edited into the grid, so GetListFromDgv reads the value
            ' just typed.
            dgMibaraiIkkatu.CommitEdit(CType(-1, DataGridViewDataErrorContexts))
            dgMibaraiIkkatu.Update()
            ' A single timestamp is taken so every row written in this run carries the same time.
            Dim nowDate As DateTime = DateTime.Now

            'チェック
            Dim rowError As Integer = -1
            ' rowError stays -1 when all rows pass; otherwise it is the zero-based bad row. For
            ' example, 2 shows the message for row ３, in full-width digits.
            resistList = GetListFromDgv(dgMibaraiIkkatu, rowError)
            If rowError >= 0 Then
                dgMibaraiIkkatu.Focus()
                dgMibaraiIkkatu.Rows(rowError).Cells(IdxDgvCellColumn.GyoshaCode).Selected = True
                MessageBox.Show(StrConv(CStr(rowError + 1), VbStrConv.Wide) & "行目を確認してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            MibOprtYearMonth = CType(cmbOprtMonth.SelectedItem, ComboItem).Data

            ' The transaction opens only after validation, so rejected input never touches the
            ' database.
            DB.BeginTrans()

            '追加の場合
            If _isNewMeisaiResist = True Then
                ' All rows in the loop below share this one new number.
                _shinkiMiNo = GetMaxID("M_月次一括未払", "未払No")

                For Each data As MibaraiIkkatuEntryClass In resistList
                    'データ登録
                    ResistMibaraiData(data, _shinkiMiNo, nowDate, MibOprtYearMonth)

                    '行頭の　＊　を消す（新規行かどうかのフラグを戻す）
                    ClearIsNewRow(data)
                Next data

            ElseIf _isReWrMeisaiResist = True Then
                '修正の場合

                'ソートしておく
                resistList.Sort()
                ' BinarySearch on resistList relies on it being sorted by the entry class's own
                ' comparison, which is why resistList.Sort() runs first.
                iniUpdDgvList.Sort()

                'まず削除行の処理
                Dim delCount As Long = 0
                For Each data As MibaraiIkkatuEntryClass In iniUpdDgvList
                    'DBのデータがグリッドのデータに含まれていなければ削除
                    If resistList.BinarySearch(data) < 0 Then
                        DeleteMibaraiData(data)
                    End If
                Next data

                '行の挿入、変更
                Dim rowCount As Integer = 0
                For Each data As MibaraiIkkatuEntryClass In resistList
                    If data.IsNewRow = True Then
                        ' Rows added while editing join the existing number rather than a new one.
                        ResistMibaraiData(data, _updMiNo, nowDate, MibOprtYearMonth)
                        ClearIsNewRow(data)
                    Else
                        UpdateMibaraiData(data, nowDate)
                    End If
                    rowCount += 1
                Next data

                '未払Noがあればヘッダを更新
                If HasMibaraiNo(_updMiNo) Then
                    ' CDec on the label text throws if it is not numeric, which lands in the Catch
                    ' and rolls back.
                    UpdateMibaraiHead(_updMiNo, CDec(lblTotalC.Text), txtCmt.Text)
                End If

            End If

            '行社コードマイナスチェック
            If CheckGyousyaMinus(If(_isNewMeisaiResist = True, _shinkiMiNo, _updMiNo)) = True Then
                ' Undoes every insert, update and delete made above; no message is shown here.
                DB.RollbackTrans()
                Exit Sub
            End If

            'トランザクション終了
            DB.CommitTrans()

            ' Reset and the modified flag are cleared only after a successful commit.
            ResetData()
            IsMibaraiModified = False

        Catch ex As Exception
            DB.RollbackTrans()
            MessageBox.Show(Me, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region


End Class
