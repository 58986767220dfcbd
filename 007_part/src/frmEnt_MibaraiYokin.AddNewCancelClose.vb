' Handles the add, cancel and close buttons of a form with two tabs, 未払科目 and 預金科目. Add clears the
' selected tab's fields, unlocks its inputs and searches M_科目 for unused 固定コード values for the
' current 事業区分. On tab 0 it looks for one code in 90201–90989 and stores it in MaxID; on the other
' tab it looks for one code in each of five ranges and stores them in MaxID0 to MaxID4. When
' CopyFlag is set, a code counts as free only if it is absent from both the temporary Jet database
' and DB. Cancel undoes the add setup, and add also calls it when no code is left; close offers to
' save through comEntery_Click while an edit is open.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Friend Class frmEnt_MibaraiYokin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts a new record on the selected tab. It sets EditNew, resets and unlocks the tab's
    ''' inputs and reserves candidate 固定コード values in the form fields MaxID to MaxID4. It finishes
    ''' by switching the buttons to editing mode, unless tab 0 has no free code, in which case
    ''' comCancel_Click restores browse mode and the method returns early.
    ''' </summary>
    Private Sub comAddNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comAddNew.Click

        '修正フラグに新規をセット
        EditNew = True

        Dim Message As String

        'フィールドの初期化
        Call ClearText(SSTabSel.SelectedIndex)

        '未払金科目にタブが設定されている場合
        If SSTabSel.SelectedIndex = 0 Then
            ' Unlocks the 未払 inputs for the new record. comCancel_Click locks them again by
            ' passing False.
            MibaraiControl(True)
            txtMibaraiCode.Focus()
            Message = "未払科目"
            '課税区分
            If cmbTaxType.Items.Count > 0 Then cmbTaxType.SelectedIndex = 0
        Else
            '預金科目の場合
            YokinControl(True)
            cmbYokin.Focus()
            Message = "預金科目"
        End If

        'コピー判定
        CopyFlag = False
        ' Copy mode needs KessanFlag and NextFlag to be true, and DB must not already point at the
        ' temporary database. For example, if DB's connection string contains TempMdbName, IndexOf
        ' is not -1, so the condition is false and only DB is searched. The inner And is not
        ' short-circuiting, so the IndexOf call always runs when KessanFlag is true.
        If KessanFlag AndAlso (NextFlag And (DB.ConnectionString.IndexOf(TempMdbName) = -1)) Then
            CopyFlag = True
        End If

        ' In copy mode a code must be unused in both databases, so each candidate is looked up
        ' first in the temporary database and then in DB.
        If CopyFlag Then
            'テンポラリDBとの接続

            Dim TempDB As New ADODB.Connection
            ' Opens the temporary database as a second ADODB connection through the Jet 4.0 OLE DB
            ' provider. It is closed at the end of this branch and also on the early-exit path
            ' below.
            Call DBOpen(TempDB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)
            Try
                '固定コードの最大値を取得

                If SSTabSel.SelectedIndex = 0 Then

                    '未払科目の場合

                    MaxID = 0
                    ' Tries the 789 codes from 90201 to 90989 in ascending order and keeps the
                    ' first one that neither database has for this 事業区分. For example, if 90201 is
                    ' in DB and 90202 is only in the temporary database, both are skipped and
                    ' 90203 is taken if both lack it. Gaps left by deleted rows are reused before
                    ' higher codes.
                    For i As Integer = 90201 To 90989

                        Dim Msql As New System.Text.StringBuilder
                        With Msql
                            .AppendLine("SELECT")
                            .AppendLine("  M_科目.固定コード")
                            .AppendLine("FROM")
                            .AppendLine("  M_科目")
                            .AppendLine("WHERE")
                            ' The code and 事業区分 are concatenated into the SQL text as numbers,
                            ' without parameters.
                            .AppendLine("  固定コード = " & i.ToString)
                            .AppendLine("  AND 事業区分 = " & BusinessType.ToString)
                        End With

                        Dim Temp_Rs As New ADODB.Recordset()
                        ' A forward-only, read-only cursor is enough, because only EOF is tested
                        ' to decide whether any row matches.
                        Temp_Rs.Open(Msql.ToString, TempDB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                        Try
                            ' EOF here means the temporary database has no row with this code, so
                            ' DB still has to be checked before the code can be used.
                            If Temp_Rs.EOF Then

                                Msql = New System.Text.StringBuilder

                                With Msql

                                    .AppendLine("SELECT")
                                    .AppendLine("  *")
                                    .AppendLine("FROM")
                                    .AppendLine("  M_科目")
                                    .AppendLine("WHERE")
                                    .AppendLine("  固定コード = " & i.ToString)
                                    .AppendLine("  AND 事業区分= " & BusinessType.ToString)

                                End With

                                Dim Rs As New ADODB.Recordset()
                                ' This second query runs against DB, the main connection, not the
                                ' temporary one.
                                Rs.Open(Msql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                                Try
                                    If Rs.EOF Then
                                        MaxID = i
                                        ' Exit For leaves both nested Try blocks, and their
                                        ' Finally clauses still close Rs and then Temp_Rs.
                                        Exit For
                                    End If
                                Finally
                                    Rs.Close()
                                End Try

                            End If
                        Finally
                            Temp_Rs.Close()
                        End Try
                    Next
                    ' MaxID is still 0 only when every code from 90201 to 90989 was found in at
                    ' least one of the two databases.
                    If MaxID = 0 Then
                        MessageBox.Show(Me, "登録できる件数が範囲を超えています．未使用の項目を削除して再度登録してください．", "未払・預金", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Cancel clears and relocks the fields and restores the buttons, which
                        ' undoes the setup done at the top of this method.
                        Call comCancel_Click(comCancel, New System.EventArgs())
                        ' TempDB must be closed here, because Exit Sub skips the Close call that
                        ' follows the Try block.
                        TempDB.Close()
                        Exit Sub
                    End If

                Else

                    ' These variables are declared once and given a new object on each pass of the
                    ' five search loops that follow.
                    Dim Rs As ADODB.Recordset
                    Dim TempRs As ADODB.Recordset

                    Dim Msql As System.Text.StringBuilder


                    '未払金科目（交付金の収入計上）から選択したデフォルト科目に
                    '自動でタブが変更されている場合

                    '貸借対照表科目テーブルに登録可能な固定コードを取得
                    MaxID0 = 0
                    ' Nine codes, 10122 to 10130, are tried in ascending order. The first one
                    ' absent from both the temporary database and DB is kept.
                    For i As Integer = 10122 To 10130

                        ' Same two-step lookup as on tab 0: a code is taken only when the
                        ' temporary database and then DB both return EOF.
                        Msql = New System.Text.StringBuilder
                        With Msql
                            .AppendLine("SELECT")
                            .AppendLine("  M_科目.固定コード")
                            .AppendLine("FROM")
                            .AppendLine("  M_科目")
                            .AppendLine("WHERE")
                            .AppendLine("  固定コード = " & i.ToString)
                            .AppendLine("  AND 事業区分 = " & BusinessType.ToString)
                        End With

                        TempRs = New ADODB.Recordset()
                        TempRs.Open(Msql.ToString, TempDB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                        Try

                            If TempRs.EOF Then

                                Msql = New System.Text.StringBuilder

                                With Msql

                                    .AppendLine("SELECT")
                                    .AppendLine("  M_科目.固定コード")
                                    .AppendLine("FROM")
                                    .AppendLine("  M_科目")
                                    .AppendLine("WHERE")
                                    .AppendLine("  固定コード = " & i.ToString)
                                    .AppendLine("  AND 事業区分=" & BusinessType.ToString)

                                End With

                                Rs = New ADODB.Recordset()
                                Rs.Open(Msql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                                Try
                                    If Rs.EOF Then
                                        MaxID0 = i
                                        Exit For
                                    End If
                                Finally
                                    Rs.Close()
                                End Try

                            End If

                        Finally

                            TempRs.Close()

                        End Try

                    Next

                    '未払金科目（未収金）から選択したデフォルト科目に
                    '自動でタブが変更されている場合

                    '貸借対照表科目テーブルに登録可能な固定コードを取得
                    MaxID1 = 0
                    ' Nineteen codes, 10132 to 10150. 10131 falls in neither this range nor the
                    ' one above, so the five ranges never overlap. If all nineteen are used,
                    ' MaxID1 stays 0, and unlike tab 0 no message is shown and the add carries on.
                    For i As Integer = 10132 To 10150

                        Msql = New System.Text.StringBuilder
                        With Msql
                            .AppendLine("SELECT")
                            .AppendLine("  M_科目.固定コード")
                            .AppendLine("FROM")
                            .AppendLine("  M_科目")
                            .AppendLine("WHERE")
                            ' Here the Integer and BusinessType are joined with & and converted to
                            ' text implicitly, which gives the same SQL as the explicit ToString
                            ' calls above.
                            .AppendLine("  固定コード = " & i)
                            .AppendLine("  AND 事業区分 = " & BusinessType)
                        End With

                        TempRs = New ADODB.Recordset()
                        TempRs.Open(Msql.ToString, TempDB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                        Try

                            If TempRs.EOF Then

                                Msql = New System.Text.StringBuilder

                                With Msql

                                    .AppendLine("SELECT")
                                    .AppendLine("  M_科目.固定コード")
                                    .AppendLine("FROM")
                                    .AppendLine("  M_科目")
                                    .AppendLine("WHERE")
                                    .AppendLine("  固定コード = " & i)
                                    .AppendLine("  AND 事業区分 = " & BusinessType)

                                End With

                                Rs = New ADODB.Recordset()
                                Rs.Open(Msql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                                Try
                                    If Rs.EOF Then
                                        MaxID1 = i
                                        Exit For
                                    End If
                                Finally
                                    Rs.Close()
                                End Try

                            End If

                        Finally

                            TempRs.Close()

                        End Try

                    Next

                    '貸借対照表科目（前払金）から選択したデフォルト科目に
                    '自動でタブが変更されている場合

                    '貸借対照表科目テーブルに登録可能な固定コードを取得
                    MaxID2 = 0
                    ' Nineteen codes, 10152 to 10170, searched into MaxID2. It stays 0 if none is
                    ' free in both databases.
                    For i As Integer = 10152 To 10170

                        Msql = New System.Text.StringBuilder
                        With Msql
                            .AppendLine("SELECT")
                            .AppendLine("  M_科目.固定コード")
                            .AppendLine("FROM")
                            .AppendLine("  M_科目")
                            .AppendLine("WHERE")
                            .AppendLine("  固定コード = " & i)
                            .AppendLine("  AND 事業区分=" & BusinessType)
                        End With

                        TempRs = New ADODB.Recordset()
                        TempRs.Open(Msql.ToString, TempDB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                        Try

                            If TempRs.EOF Then

                                Msql = New System.Text.StringBuilder

                                With Msql

                                    .AppendLine("SELECT")
                                    .AppendLine("  M_科目.固定コード")
                                    .AppendLine("FROM")
                                    .AppendLine("  M_科目")
                                    .AppendLine("WHERE")
                                    .AppendLine("  固定コード = " & i)
                                    .AppendLine("  AND 事業区分=" & BusinessType)

                                End With

                                Rs = New ADODB.Recordset()
                                Rs.Open(Msql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                                Try
                                    If Rs.EOF Then
                                        MaxID2 = i
                                        Exit For
                                    End If
                                Finally
                                    Rs.Close()
                                End Try

                            End If

                        Finally

                            TempRs.Close()

                        End Try

                    Next

                    '貸借対照表科目（棚卸資産）から選択したデフォルト科目に
                    '自動でタブが変更されている場合

                    '貸借対照表科目テーブルに登録可能な固定コードを取得
                    MaxID3 = 0
                    ' Nine codes, 10172 to 10180, searched into MaxID3. It stays 0 if none is
                    ' free.
                    For i As Integer = 10172 To 10180

                        Msql = New System.Text.StringBuilder
                        With Msql
                            .AppendLine("SELECT")
                            .AppendLine("  M_科目.固定コード")
                            .AppendLine("FROM")
                            .AppendLine("  M_科目")
                            .AppendLine("WHERE")
                            .AppendLine("  固定コード = " & i)
                            .AppendLine("  AND 事業区分 = " & BusinessType)
                        End With

                        TempRs = New ADODB.Recordset()
                        TempRs.Open(Msql.ToString, TempDB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                        Try

                            If TempRs.EOF Then

                                Msql = New System.Text.StringBuilder

                                With Msql

                                    .AppendLine("SELECT")
                                    .AppendLine("  M_科目.固定コード")
                                    .AppendLine("FROM")
                                    .AppendLine("  M_科目")
                                    .AppendLine("WHERE")
                                    .AppendLine("  固定コード = " & i)
                                    .AppendLine("  AND 事業区分 = " & BusinessType)
                                End With

                                Rs = New ADODB.Recordset()
                                Rs.Open(Msql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                                Try
                                    If Rs.EOF Then
                                        MaxID3 = i
                                        Exit For
                                    End If
                                Finally
                                    Rs.Close()
                                End Try

                            End If

                        Finally

                            TempRs.Close()

                        End Try

                    Next

                    '資産計（貸借対照表）に登録可能な0口固定コードを取得
                    MaxID4 = 0
                    ' Nineteen codes, 10192 to 10210, searched into MaxID4. 10181 to 10191 belong
                    ' to no range. It stays 0 if none is free.
                    For i As Integer = 10192 To 10210

                        Msql = New System.Text.StringBuilder
                        With Msql
                            .AppendLine("SELECT")
                            .AppendLine("  M_科目.固定コード")
                            .AppendLine("FROM")
                            .AppendLine("  M_科目")
                            .AppendLine("WHERE")
                            .AppendLine("  固定コード = " & i)
                            .AppendLine("  AND 事業区分 = " & BusinessType)
                        End With

                        TempRs = New ADODB.Recordset()
                        TempRs.Open(Msql.ToString, TempDB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                        Try

                            If TempRs.EOF Then

                                Msql = New System.Text.StringBuilder

                                With Msql

                                    .AppendLine("SELECT")
                                    .AppendLine("  M_科目.固定コード")
                                    .AppendLine("FROM")
                                    .AppendLine("  M_科目")
                                    .AppendLine("WHERE")
                                    .AppendLine("  固定コード = " & i)
                                    .AppendLine("  AND 事業区分 = " & BusinessType)
                                End With

                                Rs = New ADODB.Recordset()
                                Rs.Open(Msql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                                Try
                                    If Rs.EOF Then
                                        MaxID4 = i
                                        Exit For
                                    End If
                                Finally
                                    Rs.Close()
                                End Try

                            End If

                        Finally

                            TempRs.Close()

                        End Try

                    Next

                End If

            Catch ex As Exception
                ' A failed query stops the search where it is. Any MaxID field not yet reached
                ' keeps the 0 it was given, and the user only sees the exception text; the method
                ' still goes on to enable the editing buttons.
                System.Windows.Forms.MessageBox.Show(Me, ex.Message)
            End Try
            ' Reached after both a normal finish and a caught exception, so the temporary
            ' connection is released on both paths.
            TempDB.Close()

        Else
            'コピーしない場合
            If SSTabSel.SelectedIndex = 0 Then
                Dim Msql As New System.Text.StringBuilder
                With Msql
                    .AppendLine("SELECT")
                    .AppendLine("  *")
                    .AppendLine("FROM")
                    .AppendLine("  M_科目")
                    .AppendLine("WHERE")
                    .AppendLine("  事業区分 = " & BusinessType)
                End With

                Dim Temp_Rs As New ADODB.Recordset()
                Temp_Rs.Open(Msql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                Temp_Rs.Close()

                ' Without copy mode only DB is consulted. For example, if DB holds 90201 and 90202
                ' for this 事業区分, the third query returns EOF and MaxID becomes 90203.
                MaxID = 0
                '未払金科目の場合
                For i As Integer = 90201 To 90989
                    Msql = New System.Text.StringBuilder
                    With Msql
                        .AppendLine("SELECT")
                        .AppendLine("  M_科目.固定コード")
                        .AppendLine("FROM")
                        .AppendLine("  M_科目")
                        .AppendLine("WHERE")
                        .AppendLine("  固定コード = " & i)
                        .AppendLine("  AND 事業区分 = " & BusinessType)
                    End With

                    Dim Rs As New ADODB.Recordset()
                    Rs.Open(Msql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    Try
                        ' EOF means DB has no row with this code, so it is free. Exit For still
                        ' runs the Finally clause and closes Rs.
                        If Rs.EOF Then
                            MaxID = i
                            Exit For
                        End If
                    Finally
                        Rs.Close()
                    End Try
                Next
                ' Same overflow handling as in copy mode, but no temporary connection is open, so
                ' only Cancel and Exit Sub are needed.
                If MaxID = 0 Then
                    MessageBox.Show(Me, "登録できる件数が範囲を超えています．未使用の項目を削除して再度登録してください．", "未払・預金", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Call comCancel_Click(comCancel, New System.EventArgs())
                    Exit Sub
                End If
            Else

                ' Despite its name, every TempRs in this branch reads from DB, because no
                ' temporary connection is opened without copy mode.
                Dim TempRs As ADODB.Recordset

                Dim Msql As System.Text.StringBuilder

                '未払金科目（交付金の収入計上）から選択したデフォルト科目に
                '自動でタブが変更されている場合

                '貸借対照表科目テーブルに登録可能な固定コードを取得
                MaxID0 = 0
                ' Each of the five loops below sets its field to the first code DB lacks, or
                ' leaves it 0 when every code in the range is taken.
                For i As Integer = 10122 To 10130

                    Msql = New System.Text.StringBuilder
                    With Msql
                        .AppendLine("SELECT")
                        .AppendLine("  M_科目.固定コード")
                        .AppendLine("FROM")
                        .AppendLine("  M_科目")
                        .AppendLine("WHERE")
                        .AppendLine("  固定コード = " & i)
                        .AppendLine("  AND 事業区分 = " & BusinessType)
                    End With

                    TempRs = New ADODB.Recordset()
                    TempRs.Open(Msql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    Try

                        If TempRs.EOF Then
                            MaxID0 = i
                            Exit For
                        End If

                    Finally

                        TempRs.Close()

                    End Try

                Next

                '未払金科目（未収金）から選択したデフォルト科目に
                '自動でタブが変更されている場合

                '貸借対照表科目テーブルに登録可能な固定コードを取得
                MaxID1 = 0
                ' Nineteen codes, 10132 to 10150, checked in DB only.
                For i As Integer = 10132 To 10150

                    Msql = New System.Text.StringBuilder
                    With Msql
                        .AppendLine("SELECT")
                        .AppendLine("  M_科目.固定コード")
                        .AppendLine("FROM")
                        .AppendLine("  M_科目")
                        .AppendLine("WHERE")
                        .AppendLine("  固定コード = " & i)
                        .AppendLine("  AND 事業区分 = " & BusinessType)
                    End With

                    TempRs = New ADODB.Recordset()
                    TempRs.Open(Msql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    Try

                        If TempRs.EOF Then
                            MaxID1 = i
                            Exit For
                        End If

                    Finally

                        TempRs.Close()

                    End Try

                Next

                '貸借対照表科目（前払金）から選択したデフォルト科目に
                '自動でタブが変更されている場合

                '貸借対照表科目テーブルに登録可能な固定コードを取得
                MaxID2 = 0
                ' Nineteen codes, 10152 to 10170, checked in DB only.
                For i As Integer = 10152 To 10170

                    Msql = New System.Text.StringBuilder
                    With Msql
                        .AppendLine("SELECT")
                        .AppendLine("  M_科目.固定コード")
                        .AppendLine("FROM")
                        .AppendLine("  M_科目")
                        .AppendLine("WHERE")
                        .AppendLine("  固定コード = " & i)
                        .AppendLine("  AND 事業区分 = " & BusinessType)
                    End With

                    TempRs = New ADODB.Recordset()
                    TempRs.Open(Msql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    Try

                        If TempRs.EOF Then
                            MaxID2 = i
                            Exit For
                        End If

                    Finally

                        TempRs.Close()

                    End Try

                Next

                '貸借対照表科目（棚卸資産）から選択したデフォルト科目に
                '自動でタブが変更されている場合

                '貸借対照表科目テーブルに登録可能な固定コードを取得
                MaxID3 = 0
                ' Nine codes, 10172 to 10180, checked in DB only.
                For i As Integer = 10172 To 10180

                    Msql = New System.Text.StringBuilder
                    With Msql
                        .AppendLine("SELECT")
                        .AppendLine("  M_科目.固定コード")
                        .AppendLine("FROM")
                        .AppendLine("  M_科目")
                        .AppendLine("WHERE")
                        .AppendLine("  固定コード = " & i)
                        .AppendLine("  AND 事業区分 = " & BusinessType)
                    End With

                    TempRs = New ADODB.Recordset()
                    TempRs.Open(Msql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    Try

                        If TempRs.EOF Then
                            MaxID3 = i
                            Exit For
                        End If

                    Finally

                        TempRs.Close()

                    End Try

                Next

                '資産計（貸借対照表）に登録可能な0口固定コードを取得
                MaxID4 = 0
                ' Nineteen codes, 10192 to 10210, checked in DB only.
                For i As Integer = 10192 To 10210

                    Msql = New System.Text.StringBuilder
                    With Msql
                        .AppendLine("SELECT")
                        .AppendLine("  M_科目.固定コード")
                        .AppendLine("FROM")
                        .AppendLine("  M_科目")
                        .AppendLine("WHERE")
                        .AppendLine("  固定コード = " & i)
                        .AppendLine("  AND 事業区分 = " & BusinessType)
                    End With

                    TempRs = New ADODB.Recordset()
                    TempRs.Open(Msql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    Try

                        If TempRs.EOF Then
                            MaxID4 = i
                            Exit For
                        End If

                    Finally

                        TempRs.Close()

                    End Try

                Next

            End If
        End If

        ' Editing mode: no second add and no delete while a new record is open. Cancel and the 登録
        ' button are the ways out, and comCancel_Click reverses exactly these four settings.
        comAddNew.Enabled = False
        comDelete.Enabled = False
        comCancel.Enabled = True
        comEntery.Enabled = True

    End Sub

    ''' <summary>
    ''' Discards the record being entered. It is the button handler and is also called directly from
    ''' comAddNew_Click when no 固定コード is free. It clears the selected tab, relocks its inputs and
    ''' returns the buttons to browse mode.
    ''' </summary>
    Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click
        'フィールドの初期化
        Call ClearText(SSTabSel.SelectedIndex)
        ' Only tab indexes 0 and 1 relock inputs. Any other index only clears the fields.
        If SSTabSel.SelectedIndex = 0 Then
            MibaraiControl(False)
        ElseIf SSTabSel.SelectedIndex = 1 Then
            YokinControl(False)
        End If

        ' Clearing EditNew ends new-record mode. Delete is also disabled, so a record has to be
        ' selected again before it can be deleted.
        EditNew = False
        comAddNew.Enabled = True
        comEntery.Enabled = False
        comCancel.Enabled = False
        comDelete.Enabled = False

    End Sub

    ''' <summary>
    ''' Closes the form. If the current tab's code box is enabled, an edit is treated as open and
    ''' the user chooses to save, discard or stay.
    ''' </summary>
    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Dim lRet As Object
        ' The TextBox created here is replaced on both branches below; fld only serves to pick the
        ' code box of the visible tab.
        Dim fld As New System.Windows.Forms.TextBox
        Try

            If SSTabSel.SelectedIndex = 0 Then
                fld = txtMibaraiCode
            Else
                fld = txtYokinCode
            End If
            ' The Enabled state of the code box stands for an edit in progress, so closing in
            ' browse mode skips the prompt.
            If fld.Enabled Then
                ' lRet is an Object, so with Option Strict Off it is compared with the
                ' MsgBoxResult values by late binding. Choosing Cancel matches neither branch and
                ' leaves the form open.
                lRet = MsgBox("編集中の項目があります．登録をして終了しますか？", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNoCancel)
                If lRet = MsgBoxResult.Yes Then
                    'YesならSaveして終了する
                    'フォームはクリアしない
                    EndCheck = True
                    comEntery_Click(comEntery, New System.EventArgs())
                    Me.Close()
                    Me.Dispose()
                ElseIf lRet = MsgBoxResult.No Then
                    ' No closes without saving, so the entries on the open tab are dropped.
                    Me.Close()
                    Me.Dispose()
                End If
            Else
                ' With no edit open the form is only closed; Dispose is called only on the two
                ' prompt paths.
                Me.Close()
            End If

        Finally
        End Try
    End Sub

End Class
