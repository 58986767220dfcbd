' Handles the row editing and housekeeping of the voucher entry form: pasting a copied row or
' clipboard text, deleting and inserting rows, saving the current rows as a journal template,
' keyboard shortcuts, and the in-use check on first activation. The row operations work on two
' copies of the same data. StrData holds every row, using rows 0 to 63 and columns 0 to 19 here,
' and the DenpyoMeisai controls show a scrolled window of it. The marked row is one whose
' labelNumber back colour is not Transparent, and its labelNumber text gives the 1-based StrData
' row. Delete and insert rewrite StrData, re-run VScroll1_Change, then call ClearlblNumber and set
' NowEdit.
Option Strict Off
Option Explicit On

Imports ADODB

Partial Friend Class frmIpt_Denpyo
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Brings a field into view and selects it. Rows below 5 set the scroll bar to 1, and later
    ''' rows set it to the row value itself. All of the text is then selected, so the next keystroke
    ''' replaces it.
    ''' </summary>
    Private Sub ErrForcus(ByRef Target As TextBox, ByRef Row_i As Integer)
        If Row_i < 5 Then
            VScroll1.Value = 1
        Else
            VScroll1.Value = Row_i
        End If

        Target.SelectionStart = 0
        Target.SelectionLength = Len(Target.Text)
        Target.Focus()

    End Sub


    ''' <summary>
    ''' When a row is marked, the first marked row receives the Temp values kept by the copy, and
    ''' the clipboard is not used. The clipboard goes into TargetControl only when no row is marked.
    ''' Focus returns to TargetControl if it is a TextBox.
    ''' </summary>
    Private Sub comPaste_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPaste.Click
        Dim i As Integer
        Dim j As Integer
        Dim ErrFlg As Boolean

        ErrFlg = False

        If TargetControl Is Nothing Then Exit Sub

        For i = 0 To DenpyoMeisai.Length - 1
            ' The label holds the 1-based data row, whichever display slot i shows it. For
            ' example, label "12" writes StrData row 11.
            j = CInt(DenpyoMeisai(i).labelNumber.Text) - 1
            If DenpyoMeisai(i).labelNumber.BackColor <> Color.Transparent Then
                ' Both account codes must be present. A copy with either side empty pastes
                ' nothing, yet still counts as handled below.
                If TempCodeA <> "" And TempCodeB <> "" Then

                    DenpyoMeisai(i).labelKoteiCodeA.Text = TempKoteiA
                    DenpyoMeisai(i).textKanjyoCodeA.Text = TempCodeA
                    DenpyoMeisai(i).labelKanjyoNameA.Text = TempNameA
                    DenpyoMeisai(i).textTaxTypeA.Text = TempTaxTypeA
                    DenpyoMeisai(i).textTariffA.Text = TempTariffA
                    DenpyoMeisai(i).textMoneyA.Text = TempMoneyA

                    DenpyoMeisai(i).labelKoteiCodeB.Text = TempKoteiB
                    DenpyoMeisai(i).textKanjyoCodeB.Text = TempCodeB
                    DenpyoMeisai(i).labelKanjyoNameB.Text = TempNameB
                    DenpyoMeisai(i).textTaxTypeB.Text = TempTaxTypeB
                    DenpyoMeisai(i).textTariffB.Text = TempTariffB
                    DenpyoMeisai(i).textMoneyB.Text = TempMoneyB
                    DenpyoMeisai(i).textOutLine.Text = TempOutLine

                    ' Columns 5, 12, 15, 16 and 17 keep their old values. Columns 18 and 19 are
                    ' stored in StrData only, since no control here shows them.
                    StrData(j, 0) = TempKoteiA
                    StrData(j, 1) = TempCodeA
                    StrData(j, 2) = TempNameA
                    StrData(j, 3) = TempTaxTypeA
                    StrData(j, 4) = TempTariffA
                    StrData(j, 6) = TempMoneyA

                    StrData(j, 7) = TempKoteiB
                    StrData(j, 8) = TempCodeB
                    StrData(j, 9) = TempNameB
                    StrData(j, 10) = TempTaxTypeB
                    StrData(j, 11) = TempTariffB
                    StrData(j, 13) = TempMoneyB
                    StrData(j, 14) = TempOutLine
                    StrData(j, 18) = TempYosanPersonA
                    StrData(j, 19) = TempYosanPersonB
                End If
                ' Set even when nothing was pasted, so a marked row always blocks the clipboard
                ' paste.
                ErrFlg = True
                Exit For
            End If
        Next

        If ErrFlg = False Then
            If TypeOf TargetControl Is System.Windows.Forms.TextBox Then
                ' The four code and money boxes take the clipboard only when it passes IsNumeric,
                ' replacing their whole text. Otherwise they are left unchanged.
                If TargetControl.Name = "txtKanjyoCodeA" Or TargetControl.Name = "txtMoneyA" Or TargetControl.Name = "txtKanjyoCodeB" Or TargetControl.Name = "txtMoneyB" Then
                    If IsNumeric(My.Computer.Clipboard.GetText()) Then
                        TargetControl.Text = My.Computer.Clipboard.GetText()
                    End If
                Else
                    ' Inserts the clipboard at the caret: Left up to SelectionStart, then the
                    ' clipboard, then the rest from the 1-based Mid position SelectionStart+1. For
                    ' example, "ABCD" with the caret at 2 and clipboard "x" gives "ABxCD".
                    ' SelectionLength is not used, so any selected text stays.
                    TargetControl.Text = Microsoft.VisualBasic.Left(TargetControl.Text, CType(TargetControl, System.Windows.Forms.TextBox).SelectionStart) & My.Computer.Clipboard.GetText() & Mid(TargetControl.Text, CType(TargetControl, System.Windows.Forms.TextBox).SelectionStart + 1)
                End If
            End If

        End If

        If TypeOf TargetControl Is System.Windows.Forms.TextBox Then
            TargetControl.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Gives the paste button the same shortcut keys as the rest of the form by passing the key
    ''' code to KeyDown_Handl.
    ''' </summary>
    Private Sub comPaste_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comPaste.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        KeyDown_Handl(KeyCode)
    End Sub


    ''' <summary>
    ''' Each marked row is cleared on screen and in StrData, and the rows below are pulled up by
    ''' one. Confirmation is asked only when the row has an account name on either side. Answering
    ''' No clears the marks and leaves; Finally still resumes layout.
    ''' </summary>
    Private Sub comRowDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comRowDel.Click
        Dim i As Integer
        Dim j As Integer
        Dim MsgRtn As Object
        Dim Temp_RowIndex As Integer

        ' Layout is suspended while many controls change. The Finally block resumes it on every
        ' exit path, including Exit Sub.
        framDenpyou.SuspendLayout()
        Try
            For i = 0 To DenpyoMeisai.Length - 1

                If DenpyoMeisai(i).labelNumber.BackColor <> Color.Transparent Then
                    If DenpyoMeisai(i).labelKanjyoNameA.Text <> "" Or DenpyoMeisai(i).labelKanjyoNameB.Text <> "" Then
                        MsgRtn = MsgBox(DenpyoMeisai(i).labelNumber.Text & "行を削除します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Me.Text)
                        If MsgRtn = MsgBoxResult.No Then
                            Call ClearlblNumber()
                            Exit Sub
                        End If
                    End If
                    ' The label is 1-based, so one is subtracted to get the StrData index.
                    Temp_RowIndex = CInt(DenpyoMeisai(i).labelNumber.Text)
                    Temp_RowIndex = Temp_RowIndex - 1

                    '画面入力クリア
                    DenpyoMeisai(i).labelKoteiCodeA.Text = ""
                    DenpyoMeisai(i).textKanjyoCodeA.Text = ""
                    DenpyoMeisai(i).labelKanjyoNameA.Text = ""
                    DenpyoMeisai(i).textTaxTypeA.Text = ""
                    DenpyoMeisai(i).textTariffA.Text = ""
                    DenpyoMeisai(i).textMoneyA.Text = ""

                    DenpyoMeisai(i).labelKoteiCodeB.Text = ""
                    DenpyoMeisai(i).textKanjyoCodeB.Text = ""
                    DenpyoMeisai(i).textTaxTypeB.Text = ""
                    DenpyoMeisai(i).textTariffB.Text = ""
                    DenpyoMeisai(i).labelKanjyoNameB.Text = ""
                    DenpyoMeisai(i).textMoneyB.Text = ""
                    DenpyoMeisai(i).textOutLine.Text = ""

                    j = Temp_RowIndex

                    '行クリア
                    StrData(j, 0) = ""
                    StrData(j, 1) = ""
                    StrData(j, 2) = ""
                    StrData(j, 3) = ""
                    StrData(j, 4) = ""
                    StrData(j, 5) = ""
                    StrData(j, 6) = ""
                    StrData(j, 7) = ""
                    StrData(j, 8) = ""
                    StrData(j, 9) = ""
                    StrData(j, 10) = ""
                    StrData(j, 11) = ""
                    StrData(j, 12) = ""
                    StrData(j, 13) = ""
                    StrData(j, 14) = ""
                    StrData(j, 15) = ""
                    StrData(j, 16) = ""
                    StrData(j, 17) = ""
                    StrData(j, 18) = ""
                    StrData(j, 19) = ""

                    '空行の入力があった場合、下の行と入替処理
                    If j < 63 Then
                        Do

                            If j < 63 Then
                                StrData(j, 0) = StrData(j + 1, 0)
                                StrData(j, 1) = StrData(j + 1, 1)
                                StrData(j, 2) = StrData(j + 1, 2)
                                StrData(j, 3) = StrData(j + 1, 3)
                                StrData(j, 4) = StrData(j + 1, 4)
                                StrData(j, 5) = StrData(j + 1, 5)
                                StrData(j, 6) = StrData(j + 1, 6)
                                StrData(j, 7) = StrData(j + 1, 7)
                                StrData(j, 8) = StrData(j + 1, 8)
                                StrData(j, 9) = StrData(j + 1, 9)
                                StrData(j, 10) = StrData(j + 1, 10)
                                StrData(j, 11) = StrData(j + 1, 11)
                                StrData(j, 12) = StrData(j + 1, 12)
                                StrData(j, 13) = StrData(j + 1, 13)
                                StrData(j, 14) = StrData(j + 1, 14)
                                StrData(j, 15) = StrData(j + 1, 15)
                                StrData(j, 16) = StrData(j + 1, 16)
                                StrData(j, 17) = StrData(j + 1, 17)
                                StrData(j, 18) = StrData(j + 1, 18)
                                StrData(j, 19) = StrData(j + 1, 19)
                                j = j + 1
                            Else
                                StrData(j, 0) = ""
                                StrData(j, 1) = ""
                                StrData(j, 2) = ""
                                StrData(j, 3) = ""
                                StrData(j, 4) = ""
                                StrData(j, 5) = ""
                                StrData(j, 6) = ""
                                StrData(j, 7) = ""
                                StrData(j, 8) = ""
                                StrData(j, 9) = ""
                                StrData(j, 10) = ""
                                StrData(j, 11) = ""
                                StrData(j, 12) = ""
                                StrData(j, 13) = ""
                                StrData(j, 14) = ""
                                StrData(j, 15) = ""
                                StrData(j, 16) = ""
                                StrData(j, 17) = ""
                                StrData(j, 18) = ""
                                StrData(j, 19) = ""
                                Exit Do
                            End If

                        Loop Until (StrData(j, 2) = "" And StrData(j, 9) = "")
                    End If

                    ' The scroll handler is re-run at the unchanged position after StrData has
                    ' shifted. Then the marks are cleared, DispTotal is called, and NowEdit flags
                    ' the change.
                    Call VScroll1_Change(VScroll1.Value)
                    Call ClearlblNumber()
                    Call DispTotal()
                    NowEdit = True
                End If
            Next
        Finally
            framDenpyou.ResumeLayout()
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a blank row at the first marked row and pushes that row and every later one down by
    ''' one.
    ''' </summary>
    Private Sub comRowIns_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comRowIns.Click
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim Temp_RowIndex As Integer

        ' The insert is refused when the last row, index 63, has an account name on either side.
        ' Only the names in columns 2 and 9 are checked.
        If StrData(63, 2) <> "" Or StrData(63, 9) <> "" Then
            MsgBox("行数が" & 64 & "行を超えています。行の挿入はできません。", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If


        ' j is the display slot plus one and k is the 1-based data row. Both stay 0 when no row is
        ' marked, and k = 0 ends the click.
        For i = 0 To DenpyoMeisai.Length - 1
            If DenpyoMeisai(i).labelNumber.BackColor <> Color.Transparent Then
                j = i + 1
                k = CInt(DenpyoMeisai(i).labelNumber.Text)
                Exit For
            End If
        Next

        If k = 0 Then Exit Sub

        framDenpyou.SuspendLayout()
        Try
            ' Copying runs from the end backwards, so each source is read before it is
            ' overwritten. For example, with k=5, rows 63←62 down to 5←4 are copied, then index 4
            ' (k-1) is cleared below. The blank lands at label 5 and the old row moves to label 6.
            ' The previous contents of index 63 are overwritten.
            For i = 63 To k Step -1

                StrData(i, 0) = StrData(i - 1, 0)
                StrData(i, 1) = StrData(i - 1, 1)
                StrData(i, 2) = StrData(i - 1, 2)
                StrData(i, 3) = StrData(i - 1, 3)
                StrData(i, 4) = StrData(i - 1, 4)
                StrData(i, 5) = StrData(i - 1, 5)
                StrData(i, 6) = StrData(i - 1, 6)
                StrData(i, 7) = StrData(i - 1, 7)
                StrData(i, 8) = StrData(i - 1, 8)
                StrData(i, 9) = StrData(i - 1, 9)
                StrData(i, 10) = StrData(i - 1, 10)
                StrData(i, 11) = StrData(i - 1, 11)
                StrData(i, 12) = StrData(i - 1, 12)
                StrData(i, 13) = StrData(i - 1, 13)
                StrData(i, 14) = StrData(i - 1, 14)
                StrData(i, 15) = StrData(i - 1, 15)
                StrData(i, 16) = StrData(i - 1, 16)
                StrData(i, 17) = StrData(i - 1, 17)
                StrData(i, 18) = StrData(i - 1, 18)
                StrData(i, 19) = StrData(i - 1, 19)

            Next

            ' The visible slots are refilled from the shifted data first. Then slot j-1, the same
            ' slot i found above, is blanked.
            Call VScroll1_Change(VScroll1.Value)

            DenpyoMeisai(j - 1).labelKoteiCodeA.Text = ""
            DenpyoMeisai(j - 1).textKanjyoCodeA.Text = ""
            DenpyoMeisai(j - 1).labelKanjyoNameA.Text = ""
            DenpyoMeisai(j - 1).textTaxTypeA.Text = ""
            DenpyoMeisai(j - 1).textTariffA.Text = ""
            DenpyoMeisai(j - 1).textMoneyA.Text = ""

            DenpyoMeisai(j - 1).labelKoteiCodeB.Text = ""
            DenpyoMeisai(j - 1).textKanjyoCodeB.Text = ""
            DenpyoMeisai(j - 1).labelKanjyoNameB.Text = ""
            DenpyoMeisai(j - 1).textTaxTypeB.Text = ""
            DenpyoMeisai(j - 1).textTariffB.Text = ""
            DenpyoMeisai(j - 1).textMoneyB.Text = ""
            DenpyoMeisai(j - 1).textOutLine.Text = ""

            StrData(k - 1, 0) = ""
            StrData(k - 1, 1) = ""
            StrData(k - 1, 2) = ""
            StrData(k - 1, 3) = ""
            StrData(k - 1, 4) = ""
            StrData(k - 1, 5) = ""
            StrData(k - 1, 6) = ""
            StrData(k - 1, 7) = ""
            StrData(k - 1, 8) = ""
            StrData(k - 1, 9) = ""
            StrData(k - 1, 10) = ""
            StrData(k - 1, 11) = ""
            StrData(k - 1, 12) = ""
            StrData(k - 1, 13) = ""
            StrData(k - 1, 14) = ""
            StrData(k - 1, 15) = ""
            StrData(k - 1, 16) = ""
            StrData(k - 1, 17) = ""
            StrData(k - 1, 18) = ""
            StrData(k - 1, 19) = ""

            Call ClearlblNumber()
            NowEdit = True
        Finally
            framDenpyou.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current rows as a new header in M_仕訳事例 with detail rows in M_仕訳事例Sub, all in one
    ''' transaction. It then opens frmIpt_Shiwake_Ent with the new ID. The ID comes from GetMaxID,
    ''' which is read before the transaction begins.
    ''' </summary>
    Private Sub comShiwakeEnt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comShiwakeEnt.Click
        Call ClearlblNumber()

        Const TableName As String = "M_仕訳事例"
        Dim ID As Integer = GetMaxID(TableName, "コード")
        DB.BeginTrans()

        Try
            Dim sql As New System.Text.StringBuilder

            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_仕訳事例")
            Dim MeisaiRecordSet As Recordset = New Recordset
            ' A keyset cursor with pessimistic locking makes the recordset updatable, so AddNew
            ' and Update can append to it. The whole table is selected but only used for
            ' appending.
            MeisaiRecordSet.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            Try
                MeisaiRecordSet.AddNew()
                MeisaiRecordSet.Fields("コード").Value = ID
                MeisaiRecordSet.Fields("事業区分").Value = BusinessType
                MeisaiRecordSet.Update()
            Finally
                MeisaiRecordSet.Close()
            End Try

            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_仕訳事例Sub")
            MeisaiRecordSet = New Recordset
            MeisaiRecordSet.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

            Try
                For I As Integer = 0 To 63
                    ' A row is saved when its debit fixed code (column 0) or debit amount (column
                    ' 6) is set, so a row filled only on the credit side is not written. Row_Index
                    ' keeps the screen position, so gaps between rows are kept.
                    If StrData(I, 0) <> "" Or StrData(I, 6) <> "" Then
                        MeisaiRecordSet.AddNew()
                        MeisaiRecordSet.Fields("Index").Value = ID
                        MeisaiRecordSet.Fields("Row_Index").Value = I
                        ' Empty strings become DBNull. 摘要 is written as it stands, so an empty one
                        ' stays "". The name columns 2 and 9, and columns 5, 12, 15, 16 and 17,
                        ' are not stored.
                        MeisaiRecordSet.Fields("借方固定コード").Value = IIf(StrData(I, 0) = "", DBNull.Value, StrData(I, 0))
                        MeisaiRecordSet.Fields("借方科目コード").Value = IIf(StrData(I, 1) = "", DBNull.Value, StrData(I, 1))

                        MeisaiRecordSet.Fields("借方税区分").Value = IIf(StrData(I, 3) = "", DBNull.Value, StrData(I, 3))
                        MeisaiRecordSet.Fields("借方税率").Value = IIf(StrData(I, 4) = "", DBNull.Value, StrData(I, 4))
                        MeisaiRecordSet.Fields("借方金額").Value = IIf(StrData(I, 6) = "", DBNull.Value, StrData(I, 6))
                        MeisaiRecordSet.Fields("貸方固定コード").Value = IIf(StrData(I, 7) = "", DBNull.Value, StrData(I, 7))

                        MeisaiRecordSet.Fields("貸方科目コード").Value = IIf(StrData(I, 8) = "", DBNull.Value, StrData(I, 8))
                        MeisaiRecordSet.Fields("貸方税区分").Value = IIf(StrData(I, 10) = "", DBNull.Value, StrData(I, 10))
                        MeisaiRecordSet.Fields("貸方税率").Value = IIf(StrData(I, 11) = "", DBNull.Value, StrData(I, 11))
                        MeisaiRecordSet.Fields("貸方金額").Value = IIf(StrData(I, 13) = "", DBNull.Value, StrData(I, 13))
                        MeisaiRecordSet.Fields("摘要").Value = StrData(I, 14)
                        MeisaiRecordSet.Fields("借方予算執行者ID").Value = IIf(StrData(I, 18) = "", DBNull.Value, StrData(I, 18))
                        MeisaiRecordSet.Fields("貸方予算執行者ID").Value = IIf(StrData(I, 19) = "", DBNull.Value, StrData(I, 19))
                        MeisaiRecordSet.Update()
                    End If
                Next
            Finally
                MeisaiRecordSet.Close()
            End Try

            ' The commit happens before the dialog is shown, so the transaction is not held open
            ' while the user works in it.
            DB.CommitTrans()

            frmIpt_Shiwake_Ent.ShowHandler(Me, ID)
            frmIpt_Shiwake_Ent.ShowDialog(Me)
            frmIpt_Shiwake_Ent.Dispose()

        Catch ex As Exception
            ' An error in either insert rolls back both tables together and shows the message.
            DB.RollbackTrans()
            MessageBox.Show(Me, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Maps shortcut keys to the form's buttons. Up and Down move focus back and forward in tab
    ''' order, and Escape, Delete and F6 to F12 press buttons. PageUp and PageDown are matched but
    ''' do nothing. F9 and F11 press their button only when it is enabled. F10 presses comDicEnter
    ''' when comDicOpen is enabled.
    ''' </summary>
    Private Sub KeyDown_Handl(ByRef KeyCode As Integer)

        Select Case KeyCode

            Case System.Windows.Forms.Keys.PageUp, System.Windows.Forms.Keys.PageDown

            Case System.Windows.Forms.Keys.Up
                GetNextControl(Me.ActiveControl, False).Focus()

            Case System.Windows.Forms.Keys.Down
                GetNextControl(Me.ActiveControl, True).Focus()

            Case System.Windows.Forms.Keys.Escape
                comCancel.PerformClick()

            Case System.Windows.Forms.Keys.Delete
                comRowDel.PerformClick()

            Case System.Windows.Forms.Keys.F6
                comAddNew.PerformClick()

            Case System.Windows.Forms.Keys.F7
                comPaste.PerformClick()

            Case System.Windows.Forms.Keys.F8
                comCopy.PerformClick()

            Case System.Windows.Forms.Keys.F9
                If comInputEx.Enabled Then
                    comInputEx.PerformClick()
                End If

            Case System.Windows.Forms.Keys.F10
                If comDicOpen.Enabled Then
                    comDicEnter.PerformClick()
                End If

            Case System.Windows.Forms.Keys.F11
                If comKamokuSearch.Enabled Then
                    comKamokuSearch.PerformClick()
                End If

            Case System.Windows.Forms.Keys.F12
                comEntry.PerformClick()

        End Select

        ' KeyCode is ByRef, so the caller's variable is reset to 0. From comPaste_KeyDown that is
        ' only a local copy, so eventArgs is unchanged.
        KeyCode = 0
    End Sub

    ''' <summary>
    ''' Returns False and switches the form to read-only when CheckLog reports the same log kind and
    ''' business type already in use. Otherwise it clears the read-only state and returns True. In
    ''' both cases SetLog then records this session.
    ''' </summary>
    Private Function SetDenpyoLog() As Boolean
        SetDenpyoLog = True

        Dim L As New ClassLoging
        'ログイン時の開始月から後期支援の処理
        Dim LogKindNo As Integer = 2
        ' Log kind 2 becomes 1002 when the NextDB database is selected, so the two databases are
        ' checked separately.
        If DBSelectStatus = enumDBSelect.NextDB Then
            LogKindNo += 1000
        End If


        Dim IsChk As Boolean = L.CheckLog(LogKindNo, BusinessType, -1)
        If IsChk = True Then
            UseAccount = True
            Me.LabelUseAccount.Visible = True

            ' The message names the selected accounting type and says it is in use on another
            ' computer, so it opens read-only. DoEvents lets the form repaint after the box
            ' closes.
            MessageBox.Show(Me, Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemString(cmbKeiriType, cmbKeiriType.SelectedIndex) & "は他のコンピュータで使用中のため登録をすることはできません。" & vbCrLf & "読み取り専用で開きます。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            System.Windows.Forms.Application.DoEvents()

            SetDenpyoLog = False
        Else
            UseAccount = False
            Me.LabelUseAccount.Visible = False
        End If

        L.SetLog(LogKindNo, BusinessType, -1)

    End Function


    Private Sub frmIpt_Denpyo_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated, Me.Shown
        ' Activated fires each time the form regains focus. The flag limits the lock check and
        ' ViewLastDenpyo to the first activation, after the form is shown.
        ' Shown runs it too, for a platform that raises no Activated for a window it opens.
        If FormLoadNow = True Then
            FormLoadNow = False
            ' The in-use check runs before ViewLastDenpyo, so UseAccount is already set when the
            ' last voucher is shown.
            Call SetDenpyoLog()
            Call ViewLastDenpyo()
        End If
        FormLoadNow = False
    End Sub


End Class
