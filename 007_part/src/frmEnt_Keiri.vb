' Maintains the facility accounting categories stored in M_施設経理区分: it lists them in grdKeiri, lets
' the user add, edit or delete one, and builds the per-category account rows when the form closes.
' Selecting a grid row shows that record read-only through comEdit_Click, and a double-click
' unlocks it for editing. comAddNew_Click prepares a blank record, and comEntery_Click then
' inserts or updates it depending on EditMode, while TextMask and ViewStartText switch which
' inputs are live. Deleting removes the category's rows from the dependent tables in one
' transaction on DB. FormClosing runs AddRecord for categories whose テーブル追加済み flag is still False,
' copies them into the TempMdbName file when IsSangatuCheck allows, and refreshes frmSimpleMenu's
' category list and group 1.
Option Explicit On

Imports ADODB
Imports ZUTL
Imports ZDBL
Imports System.Text

Partial Friend Class frmEnt_Keiri
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' False after comAddNew_Click and True after a double-click edit. comEntery_Click uses it to
    ''' choose between inserting a new M_施設経理区分 row (with its first M_月次締 row and the fiscal-year
    ''' range check) and updating only the name, title and 就労科目使用 of an existing row.
    ''' </summary>
    Private EditMode As Boolean
    Private FieldType(255) As Object
    Private FieldTypeEnd As Short
    ''' <summary>
    ''' Set by the two grid handlers just before they call comEdit_Click: True from SelectionChanged
    ''' means show the row only, and False from CellDoubleClick means unlock it for editing. It
    ''' starts True, so a call made before either handler only displays.
    ''' </summary>
    Private KeiriKubunView As Boolean = True

    ''' <summary>
    ''' Rebuilds grdKeiri from M_施設経理区分 joined with M_経理区分 and keeps the selection at the same row
    ''' position. It is called at load and after each save and delete.
    ''' </summary>
    Public Sub Disp_Grid()
        ' -1 means no row was selected, and the restore step at the end then selects nothing.
        Dim RowCnt As Integer = -1

        If grdKeiri.CurrentCell IsNot Nothing Then
            RowCnt = grdKeiri.CurrentCell.RowIndex
        End If
        ' The columns are dropped and recreated by SetGridCaption on every call, so the layout
        ' always matches the enumGrid positions that the cell writes below depend on.
        grdKeiri.Columns.Clear()

        Call SetGridCaption()

        Dim SQL As New StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  M_施設経理区分.Code,")
        SQL.AppendLine("  M_施設経理区分.区分名,")
        SQL.AppendLine("  M_施設経理区分.印刷タイトル,")
        ' A Null 就労科目使用 becomes 0 inside the query itself, so CInt below never receives DBNull and
        ' such rows show as 使用しない.
        SQL.AppendLine("  IIf(isnull(M_施設経理区分.就労科目使用),0,M_施設経理区分.就労科目使用) AS 就労科目使用,")
        SQL.AppendLine("  M_経理区分.区分名")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_施設経理区分")
        ' Because this is an INNER JOIN, a category whose 経理区分 has no matching M_経理区分 row is not
        ' listed at all.
        SQL.AppendLine("  INNER JOIN M_経理区分 ON M_施設経理区分.経理区分 = M_経理区分.Code")
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine("  M_施設経理区分.Code;")

        Dim RS1 As New ADODB.Recordset
        RS1.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        ' Paired with SetRedraw(..., 1) in the Finally block, so the second call still runs when
        ' reading a row throws.
        SetRedraw(grdKeiri.Handle, 0)
        Try
            grdKeiri.Rows.Clear()

            '末尾までカーソルを動かす
            If Not RS1.EOF = True Then
                Dim RowCount As Integer
                With grdKeiri
                    Do Until RS1.EOF = True
                        RowCount = .Rows.Add()
                        .Rows(RowCount).Cells(0).Value = RS1("Code").Value
                        ' Both joined tables have a 区分名 column, so the two names are read by their
                        ' table-qualified field names: cell 1 gets the category's own name and
                        ' cell 4 gets the joined type name.
                        .Rows(RowCount).Cells(1).Value = RS1("M_施設経理区分.区分名").Value.ToString()
                        .Rows(RowCount).Cells(2).Value = RS1("印刷タイトル").Value.ToString()
                        ' Only exactly 1 counts as used; any other number shows as 使用しない. This is
                        ' the same rule comEdit_Click applies when it sets the radio buttons.
                        If CInt(RS1("就労科目使用").Value) = 1 Then
                            .Rows(RowCount).Cells(3).Value = "使用する"
                        Else
                            .Rows(RowCount).Cells(3).Value = "使用しない"
                        End If
                        .Rows(RowCount).Cells(4).Value = RS1("M_経理区分.区分名").Value
                        RS1.MoveNext()
                    Loop
                End With
            End If

        Finally
            RS1.Close()
            SetRedraw(grdKeiri.Handle, 1)
            grdKeiri.Refresh()
        End Try

        ' Reselects the row at the old index. If rows disappeared, for example row 5 was selected
        ' and only rows 0 to 3 remain, the last row (3) is selected instead. An empty grid selects
        ' nothing.
        If RowCnt >= 0 AndAlso RowCnt < grdKeiri.Rows.Count Then
            grdKeiri.Rows(RowCnt).Cells(0).Selected = True
        ElseIf RowCnt >= grdKeiri.Rows.Count AndAlso grdKeiri.Rows.Count > 0 Then
            RowCnt = grdKeiri.RowCount - 1
            grdKeiri.Rows(RowCnt).Cells(0).Selected = True
        End If
    End Sub

#Region "DataGridView"

    ''' <summary>
    ''' Creates the five columns in enumGrid order, setting their names, headers, widths and 9-point
    ''' fonts in the grid's default font family. It must run before rows are added, because
    ''' Disp_Grid writes cells by position.
    ''' </summary>
    Private Sub SetGridCaption()
        grdKeiri.SuspendLayout()
        Try
            With Me.grdKeiri
                .ColumnCount = 5

                .Columns(CInt(enumGrid.No)).Name = "NO"
                .Columns(CInt(enumGrid.No)).HeaderText = "番号"
                .Columns(CInt(enumGrid.No)).Width = 48
                .Columns(CInt(enumGrid.No)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(CInt(enumGrid.No)).DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)

                .Columns(CInt(enumGrid.Name)).Name = "NAME"
                .Columns(CInt(enumGrid.Name)).HeaderText = "ｻｰﾋﾞｽ区分名"
                .Columns(CInt(enumGrid.Name)).Width = 240
                .Columns(CInt(enumGrid.Name)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(CInt(enumGrid.Name)).DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)

                .Columns(CInt(enumGrid.TansyukuName)).Name = "TANSYUKU_NAME"
                .Columns(CInt(enumGrid.TansyukuName)).HeaderText = "短縮名"
                .Columns(CInt(enumGrid.TansyukuName)).Width = 100
                .Columns(CInt(enumGrid.TansyukuName)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(CInt(enumGrid.TansyukuName)).DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)

                .Columns(CInt(enumGrid.SyurouKamoku)).Name = "USE"
                .Columns(CInt(enumGrid.SyurouKamoku)).HeaderText = "就労科目"
                .Columns(CInt(enumGrid.SyurouKamoku)).Width = 75
                .Columns(CInt(enumGrid.SyurouKamoku)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(CInt(enumGrid.SyurouKamoku)).DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)

                .Columns(CInt(enumGrid.KeiriSyubetu)).Name = "DIVISION"
                .Columns(CInt(enumGrid.KeiriSyubetu)).HeaderText = "経理種別"
                .Columns(CInt(enumGrid.KeiriSyubetu)).Width = 75
                .Columns(CInt(enumGrid.KeiriSyubetu)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(CInt(enumGrid.KeiriSyubetu)).DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
            End With
        Finally
            grdKeiri.ResumeLayout()
        End Try

        ' The row height is set on the template after layout resumes, so it applies to the rows
        ' that Disp_Grid adds afterwards.
        grdKeiri.RowTemplate.Height = 20
    End Sub

#End Region

    ''' <summary>
    ''' Prepares the form for a new category: clears the inputs, shows the next free Code in
    ''' lblCode, unlocks the inputs and proposes start month 4. Nothing is saved until
    ''' comEntery_Click runs.
    ''' </summary>
    Private Sub comAddNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comAddNew.Click
        Dim DB_Sub As Connection

        Dim curMonth As Integer
        Dim curYear As Integer

        Call ClearText()

        ' When IsSangatuCheck is True, the new Code also has to be free in the TempMdbName file,
        ' because FormClosing later copies the new category there under the same Code.
        If IsSangatuCheck() Then
            DB_Sub = New Connection
            DBOpen(DB_Sub, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TempMdbName)

            Dim SQL As New StringBuilder

            SQL.AppendLine("SELECT")
            SQL.AppendLine("  MAX(Code) AS MaxCode")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_施設経理区分")

            Dim RS1 As New Recordset
            RS1.Open(SQL.ToString, DB_Sub, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

            Dim Index As Integer
            Try
                If Not RS1.EOF Then
                    ' MAX(Code) is Null on an empty table. Null becomes 0, so Index becomes 1.
                    Index = CInt(IIf(IsDBNull(RS1("MaxCode").Value) = True, 0, RS1("MaxCode").Value)) + 1
                Else
                    Index = 1
                End If
            Finally
                RS1.Close()
                DB_Sub.Close()
            End Try

            '３月データ作成時は引き継ぎを考慮する
            Select Case Index
                ' Takes the larger of the TempMdbName-based Index and GetMaxID on the current
                ' file. Example: if the temp file's highest Code is 7 (Index 8) and GetMaxID
                ' returns 6, lblCode becomes 8; if GetMaxID returns 9, lblCode becomes 9.
                Case Is >= GetMaxID("M_施設経理区分", "Code")
                    Me.lblCode.Text = CStr(Index)
                Case Else
                    Me.lblCode.Text = CStr(GetMaxID("M_施設経理区分", "Code"))
            End Select

        Else
            Me.lblCode.Text = CStr(GetMaxID("M_施設経理区分", "Code"))
        End If

        ' TextMask(True) also enables comDelete, so comDelete has to be disabled again right after
        ' this call, because the record does not exist yet.
        Call TextMask(True)
        ' False makes comEntery_Click insert rather than update, and makes it apply the
        ' fiscal-year range check to the start date.
        EditMode = False

        '新規ではサービス区分の削除は出来ない
        comDelete.Enabled = False

        '開始年月は変更出来ない
        If UserType = CShort(enumUserType.TeisiUser) Then
            ' Only TeisiUser gets the start year and month boxes unlocked through ViewStartText.
            ' The year box is enabled again below for every user type.
            Call ViewStartText(True)
        Else
            Call ViewStartText(False)
        End If

        ' Enabled for every user whatever the branch above chose, so the year can always be typed
        ' for a new record. The month box and both labels follow the user-type choice.
        txtStartYear.Enabled = True
        txtStartYear.BackColor = System.Drawing.SystemColors.Window
        If OperateYear < 1 Then
            curYear = Today.Year
        Else
            curYear = OperateYear
        End If
        If OperateMonth < 1 Then
            curMonth = Today.Month
        Else
            curMonth = OperateMonth
        End If

        If curMonth >= 4 Then

        End If
        ' A new category always proposes month 4. The month box accepts a different value only
        ' when ViewStartText(True) ran.
        Me.txtStartMonth.Text = "4"

        ' Stays disabled until a save succeeds or the edit is cancelled. comClose_Click reads this
        ' flag after calling comEntery_Click to tell whether the save went through.
        comAddNew.Enabled = False

        Frame1.Focus()
        txtKeiriName.Focus()

    End Sub
    ''' <summary>
    ''' True when the user has typed into the name, title or start-year box. Changes to the month
    ''' box, the category combo or the radio buttons are not detected. Cancel and Close use the
    ''' result to decide whether to ask before discarding input.
    ''' </summary>
    Private Function inputCheck() As Boolean

        inputCheck = False
        If txtKeiriName.Modified = True Then
            inputCheck = True
        ElseIf Me.txtTitleName.Modified = True Then
            inputCheck = True
        ElseIf txtStartYear.Modified = True Then
            inputCheck = True
        End If

    End Function

    ''' <summary>
    ''' Discards the form's input, first asking for confirmation when inputCheck reports typed
    ''' changes. It then returns to the idle state with Add New available again.
    ''' </summary>
    Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click

        Dim MSGRET As System.Windows.Forms.DialogResult

        If inputCheck() Then
            ' The default button is No, so pressing Enter keeps the unsaved input.
            MSGRET = MessageBox.Show(Me, "内容は変更されています。キャンセルしますか？", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            If MSGRET = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        ' ClearText locks the inputs through TextMask(False). Disabling txtKeiriName re-enables
        ' the grid through txtKeiriName_EnabledChanged.
        Call ClearText()
        Call ViewStartText(False)
        comAddNew.Enabled = True

    End Sub

    ''' <summary>
    ''' Closes the form, first offering to save when inputCheck reports typed changes. A Yes runs
    ''' comEntery_Click directly and closes only if the save succeeded; a No closes without saving;
    ''' any other answer leaves the form open. Any close still goes through FormClosing, which
    ''' builds tables for unbuilt categories.
    ''' </summary>
    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Dim MsgRet As DialogResult

        If inputCheck() Then
            MsgRet = CType(MsgBox("編集中の項目があります。登録をして終了しますか？", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Me.Text), System.Windows.Forms.DialogResult)
            If MsgRet = System.Windows.Forms.DialogResult.Yes Then
                comEntery_Click(comEntery, New System.EventArgs())
                ' Only a successful save enables comAddNew again.
                If comAddNew.Enabled Then Me.Close()
            ElseIf MsgRet = System.Windows.Forms.DialogResult.No Then
                Me.Close()
            End If
        Else
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Deletes the category shown in lblCode, together with every row keyed to it by 事業区分 in the
    ''' dependent tables, after one or two confirmations. All changes run inside one transaction on
    ''' DB.
    ''' </summary>
    Private Sub comDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comDelete.Click
        Dim MSGRET As MsgBoxResult
        ' CInt throws on an empty lblCode, so this handler expects a record to be loaded into the
        ' form.
        Dim Code As Integer = CInt(Me.lblCode.Text)

        Try
            Dim SQL As New StringBuilder

            SQL.AppendLine("SELECT")
            SQL.AppendLine("  COUNT(伝票No) AS 伝票数")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_仕訳伝票")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  事業区分 = " + Code.ToString)

            Dim RS1 As New ADODB.Recordset
            RS1.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Try
                ' Counts the journal slips in M_仕訳伝票 for this code. If any exist, the user sees
                ' the count in full-width digits and must agree before the general confirmation
                ' below. The recordset is closed in Finally even when a No answer exits here.
                If Not RS1.EOF AndAlso RS1("伝票数").Value > 0 Then
                    Dim msg As String = Me.txtKeiriName.Text + "は伝票が登録されています。" + vbCrLf + vbCrLf + _
                        "伝票数：" + StrConv(RS1("伝票数").Value.ToString, VbStrConv.Wide) + _
                        vbCrLf + vbCrLf + _
                        "削除を行うと登録されている伝票はすべて削除されます。よろしいですか？"
                    MSGRET = MessageBox.Show(Me, msg, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    ' Exit Sub here still passes through both Finally blocks. Because MSGRET is
                    ' No, the outer Finally skips clearing the form and reloading the grid.
                    If MSGRET = MsgBoxResult.No Then Exit Sub
                End If
            Finally
                RS1.Close()
            End Try

            MSGRET = MessageBox.Show(Me, Me.txtKeiriName.Text + " を削除します。よろしいですか？", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If MSGRET = MsgBoxResult.No Then Exit Sub

            ProgressBar1.Visible = True

            ' Every DELETE and recordset edit below goes through DB after BeginTrans, so the Catch
            ' rolls all of them back if any step throws.
            DB.BeginTrans()

            Dim i As Integer

            Try

                lblMsg.Text = "削除中"
                ' DoEvents lets the label and progress bar repaint before the long run of deletes.
                Application.DoEvents()
                With ProgressBar1
                    .Minimum = 0
                    ' The bar runs over 18 steps, and the values set after each table track
                    ' progress through them.
                    .Maximum = 18
                    .Value = 1
                End With

                i = grdKeiri.CurrentRow.Index

                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_科目")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)
                ' This DELETE and each one after it use the same 事業区分 = Code filter. Code is the
                ' Integer parsed from lblCode.
                DB.Execute(SQL.ToString)

                ProgressBar1.Value = 2

                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_科目金額")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)
                DB.Execute(SQL.ToString)

                ProgressBar1.Value = 3

                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_施設経理区分")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  Code = " + Code.ToString)
                DB.Execute(SQL.ToString)

                ProgressBar1.Value = 4

                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_仕訳伝票")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)
                DB.Execute(SQL.ToString)

                ProgressBar1.Value = 5

                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_仕訳伝票Sub")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)
                DB.Execute(SQL.ToString)

                ProgressBar1.Value = 6

                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_元帳")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)
                DB.Execute(SQL.ToString)

                ProgressBar1.Value = 7

                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_月次締")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)
                DB.Execute(SQL.ToString)

                ProgressBar1.Value = 8

                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_振込先")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)
                DB.Execute(SQL.ToString)

                ProgressBar1.Value = 9

                SQL = New StringBuilder
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_仕訳事例Sub")

                ' M_仕訳事例Sub is opened whole with a client-side cursor, so Filter can be reapplied
                ' for each pattern. Setting the Index field's Optimize property builds a local
                ' index that speeds up those repeated filters.
                Dim RS_BT As New Recordset
                RS_BT.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                RS_BT.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
                RS_BT.Fields("Index").Properties("Optimize").Value = True

                SQL = New StringBuilder
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_仕訳事例")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)

                Dim RS1_BT As New Recordset
                RS1_BT.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                Try
                    ' For each pattern in M_仕訳事例 that belongs to this code, removes the Sub rows
                    ' whose Index equals the pattern's コード. The Sub rows must go before M_仕訳事例 is
                    ' deleted below, because that table is the only link from this code to them.
                    Do While Not RS1_BT.EOF

                        RS_BT.Filter = "Index = " & RS1_BT("コード").Value

                        Do While Not RS_BT.EOF
                            ' With a filter set, Delete removes the current row and MoveNext steps
                            ' to the next matching row, until EOF ends the filtered set.
                            RS_BT.Delete(AffectEnum.adAffectCurrent)
                            RS_BT.MoveNext()
                        Loop

                        RS1_BT.MoveNext()
                    Loop
                Finally
                    RS_BT.Close()
                    RS1_BT.Close()
                End Try

                ProgressBar1.Value = 11

                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_仕訳事例")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)
                DB.Execute(SQL.ToString)

                ProgressBar1.Value = 10

                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_摘要")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)
                DB.Execute(SQL.ToString)

                ProgressBar1.Value = 12

                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_年次締")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)
                DB.Execute(SQL.ToString)

                ProgressBar1.Value = 13

                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_予算処理")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)
                DB.Execute(SQL.ToString)

                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_予算")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)
                DB.Execute(SQL.ToString)

                ProgressBar1.Value = 14

                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  T_集計")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)
                DB.Execute(SQL.ToString)

                ProgressBar1.Value = 15

                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  H_残高")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)
                DB.Execute(SQL.ToString)

                ProgressBar1.Value = 16

                SQL = New StringBuilder
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  経理区分")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_グループ")

                Dim RS_KSB As New Recordset
                RS_KSB.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

                Try
                    ' M_グループ.経理区分 holds comma-separated category codes. Each group's list is
                    ' rewritten without the deleted code.
                    If Not RS_KSB.EOF Then
                        Dim Kubun As String
                        Dim TmpKubun As String
                        Dim Retrieve As Short
                        Dim sp() As String
                        Dim CommaCount As Short 'カンマのカウント

                        Do

                            ' A Null 経理区分 is treated as an empty list, and that row is left
                            ' untouched.
                            Kubun = CType(IIf(IsDBNull(RS_KSB.Fields("経理区分").Value) = True, "", RS_KSB.Fields("経理区分").Value), String)

                            If Kubun <> "" Then
                                'カンマを数える
                                CommaCount = StrCount(Kubun, ",")
                                'カンマ区切りデータを一旦配列へ取得
                                ReDim sp(CommaCount)
                                ' sp was sized to the comma count, which gives one slot per item,
                                ' because n commas separate n+1 items. The loop below splits the
                                ' string into those slots character by character.
                                Retrieve = 0
                                TmpKubun = ""

                                Dim j As Integer

                                ' Example: for Kubun "1,3,5" the loop fills sp(0) = "1" and sp(1)
                                ' = "3"; the last item "5" is stored after the loop, because no
                                ' comma follows it.
                                For j = 1 To Len(Kubun)
                                    'カンマだったら配列にして、TmpKubunを初期化する
                                    If InStr(Mid(Kubun, j, 1), ",") > 0 Then
                                        sp(Retrieve) = TmpKubun
                                        TmpKubun = ""
                                        Retrieve += 1
                                    Else
                                        TmpKubun = TmpKubun + Mid(Kubun, j, 1)
                                    End If
                                Next j

                                'カンマ区切りデータを配列へ取得
                                sp(Retrieve) = TmpKubun
                                'データを初期化
                                TmpKubun = ""
                                'Spを作成
                                Dim k As Integer

                                ' Rebuilds the list without the deleted code. With Code 3, "1,3,5"
                                ' becomes "1,5," and then "1,5" after trimming, while a list of
                                ' only "3" becomes empty. An item that is not numeric, including
                                ' an empty one from "1,,5", makes CShort throw, which rolls back
                                ' the whole delete.
                                For k = 0 To UBound(sp)
                                    If CShort(sp(k)) <> Code Then
                                        TmpKubun = TmpKubun + sp(k) + ","
                                    End If
                                Next k

                                '末尾のカンマを取り除く
                                If Len(TmpKubun) <= 0 Then
                                    TmpKubun = ""
                                Else
                                    TmpKubun = Strings.Left(TmpKubun, Len(TmpKubun) - 1)
                                End If
                                ' Every row with a non-empty list is written back. A list that did
                                ' not contain the code is stored unchanged.
                                RS_KSB.Fields("経理区分").Value = TmpKubun
                                RS_KSB.Update()
                            End If
                            RS_KSB.MoveNext()
                        Loop Until RS_KSB.EOF = True
                    End If
                Finally
                    RS_KSB.Close()
                End Try

                ProgressBar1.Value = 17

                SQL = New StringBuilder

                SQL.AppendLine("DELETE")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_予算")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + Code.ToString)

                DB.Execute(SQL.ToString)

                ProgressBar1.Value = 18

                ' The commit happens only after every step, including the M_グループ rewrite, has
                ' succeeded.
                DB.CommitTrans()
            Catch exp As Exception

                ' After the rollback the error is shown. The outer Finally still clears the form
                ' and reloads the grid, because MSGRET is not No at this point.
                DB.RollbackTrans()
                MessageBox.Show(Me, exp.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

        Finally
            comAddNew.Enabled = True
            ' Skipped when the user answered No, so the record stays loaded in the form.
            If MSGRET <> MsgBoxResult.No Then
                Call ClearText()
                Call Disp_Grid()
            End If
            ' The progress bar and message are reset on every exit path, including a No answer and
            ' a rollback.
            ProgressBar1.Value = 0
            lblMsg.Text = ""
            ProgressBar1.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Loads the current grid row's record into the input controls. It is called by the grid's
    ''' SelectionChanged handler (display only) and CellDoubleClick handler (edit), and
    ''' KeiriKubunView tells the two apart.
    ''' </summary>
    Private Sub comEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comEdit.Click
        ' CurrentRow.Index is read before any other check, so a current row has to exist.
        Dim i As Integer = grdKeiri.CurrentRow.Index

        ' A row whose code cell is empty loads nothing and leaves the form as it was.
        If Trim(CType(grdKeiri.Item(0, i).Value, String)) <> "" Then
            Dim Code As Integer
            Code = CType(grdKeiri.Item(0, i).Value, Short)

            Dim SQL As New StringBuilder

            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_施設経理区分")
            SQL.AppendLine("  INNER JOIN M_経理区分 ON M_施設経理区分.経理区分 = M_経理区分.Code")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_施設経理区分.Code = " + CStr(Code))

            Dim RS As New Recordset
            RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Try
                If Not RS.EOF Then
                    [lblCode].Text = CStr(Code)
                    txtKeiriName.Text = RS("M_施設経理区分.区分名").Value.ToString()
                    txtTitleName.Text = CType(IIf(IsDBNull(RS("印刷タイトル").Value) = True, "", RS("印刷タイトル").Value), String)
                    ' Relies on the combo holding the M_経理区分 entries in Code order starting at 1,
                    ' as frmEnt_Keiri_Load fills it. For example, 経理区分 2 selects index 1.
                    Me.cmbKeiriType.SelectedIndex = CInt(RS("経理区分").Value - 1)

                    ' A Null 就労科目使用 counts as not used, the same rule as the grid's SQL.
                    If CType(IIf(IsDBNull(RS("就労科目使用").Value) = True, 0, RS("就労科目使用").Value), Integer) = 1 Then
                        Me.rbNotUsed.Checked = False
                        Me.rbUsed.Checked = True
                    Else
                        Me.rbNotUsed.Checked = True
                        Me.rbUsed.Checked = False
                    End If

                    ' 開始年月日 is split into a four-digit year and an unpadded month. For example, a
                    ' date in April 2024 gives "2024" and "4". A Null date leaves both boxes
                    ' empty.
                    txtStartYear.Text = CType(IIf(IsDBNull(RS("開始年月日").Value) = True, "", Microsoft.VisualBasic.Compatibility.VB6.Format(RS("開始年月日").Value, "yyyy")), String)
                    txtStartMonth.Text = CType(IIf(IsDBNull(RS("開始年月日").Value) = True, "", Microsoft.VisualBasic.Compatibility.VB6.Format(RS("開始年月日").Value, "M")), String)

                End If
            Finally
                RS.Close()
            End Try


            ' Only the double-click path unlocks editing. The category type combo stays disabled,
            ' because an update never writes 経理区分.
            If Not KeiriKubunView Then
                Call TextMask(True)
                comAddNew.Enabled = False
                cmbKeiriType.Enabled = False
                cmbKeiriType.BackColor = SystemColors.Control
                If UserType = CShort(enumUserType.TeisiUser) Then
                    Call ViewStartText(True)
                Else
                    Call ViewStartText(False)
                End If

                ' EditMode True makes the next save update the existing row instead of inserting a
                ' new one.
                EditMode = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Validates the inputs and saves. A new category gets its M_施設経理区分 row plus a first M_月次締 row,
    ''' while an edit updates only the name, title and 就労科目使用. On success it restores the idle state
    ''' and reloads the grid. On any validation failure it exits with comAddNew still disabled,
    ''' which is how comClose_Click detects that the save failed.
    ''' </summary>
    Private Sub comEntery_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comEntery.Click
        Dim StartDate As Integer
        Dim MaxStartDate As Integer   '開始日の上限
        Dim MinStartDate As Integer   '開始日の下限

        If txtKeiriName.Text = "" Then
            MsgBox("ｻｰﾋﾞｽ区分名を入力してください。", MsgBoxStyle.Critical, Text)
            txtKeiriName.Focus()
            Exit Sub
        ElseIf txtTitleName.Text = "" Then
            MsgBox("短縮名称を入力してください。", MsgBoxStyle.Critical, Text)
            txtTitleName.Focus()
            Exit Sub
        ElseIf cmbKeiriType.SelectedIndex < 0 Then
            MsgBox("区分を選択してください。", MsgBoxStyle.Critical, Text)
            cmbKeiriType.Focus()
            Exit Sub
        End If

        txtStartYear.Text = Trim(txtStartYear.Text)
        txtStartMonth.Text = Trim(txtStartMonth.Text)

        ' Year and month are joined into a date string such as "2024/4/1". IsDate rejects an empty
        ' box or a month such as 13.
        If Not IsDate(txtStartYear.Text + "/" + txtStartMonth.Text + "/1") Then
            MsgBox("開始年月の値が不正です。西暦で入力してください。", MsgBoxStyle.Critical, Text)
            txtStartYear.Focus()
            Exit Sub
        End If

        ' Year and month become one comparable number; for example, 2024 and 4 give 202404.
        StartDate = CInt(txtStartYear.Text) * 100 + CInt(txtStartMonth.Text)

        ' If no operating period is set yet, the entered start becomes the program-wide
        ' OperateYear and OperateMonth. The range check below and FormClosing then use these
        ' values.
        If OperateYear = 0 Then
            OperateYear = CType(txtStartYear.Text, Short)
            OperateMonth = CType(txtStartMonth.Text, Short)
        End If

        Dim SQL As StringBuilder
        Dim RS As Recordset
        If Not EditMode Then
            ' Months 1 to 3 belong to a fiscal year that began in the previous calendar year.
            ' Example with Month(FirstDay) = 4 and Month(FinalDay) = 3: OperateYear 2024 with
            ' OperateMonth 2 allows 202304 to 202403, while OperateMonth 10 allows 202404 to
            ' 202503.
            If OperateMonth <= 3 Then
                Dim wymin As Integer
                wymin = OperateYear - 1
                MinStartDate = wymin * 100 + Month(FirstDay)
                MaxStartDate = (wymin + 1) * 100 + Month(FinalDay)
            Else
                MinStartDate = OperateYear * 100 + Month(FirstDay)
                MaxStartDate = (OperateYear + 1) * 100 + Month(FinalDay)
            End If

            ' The range check applies only to new categories. An edit does not write the start
            ' date at all.
            If StartDate < MinStartDate Or StartDate > MaxStartDate Then
                MsgBox("開始年月の値が不正です。開始年月は当年度のみ指定できます", MsgBoxStyle.Critical, Text)
                Exit Sub
            End If
        End If

        If Not EditMode Then

            SQL = New StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  Code")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_施設経理区分")
            SQL.AppendLine("WHERE")
            ' Quotes in the name are doubled so the string literal stays intact. A duplicate name
            ' only asks for confirmation; it does not block the save.
            SQL.AppendLine("  区分名 = '" + Replace(Trim(txtKeiriName.Text), "'", "''") + "'")

            RS = New Recordset
            RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                If Not RS.EOF() Then
                    If MessageBox.Show(Me, Trim(txtKeiriName.Text) + "はすでに登録済みです。登録しますか？", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then Exit Sub
                End If
            Finally
                RS.Close()
            End Try


        End If

        SQL = New StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  Code,")
        SQL.AppendLine("  区分名,")
        SQL.AppendLine("  開始年月日,")
        SQL.AppendLine("  経理区分,")
        SQL.AppendLine("  指針区分,")
        SQL.AppendLine("  テーブル追加済み,")
        SQL.AppendLine("  印刷タイトル,")
        SQL.AppendLine("  決算処理中,")
        SQL.AppendLine("  就労科目使用")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_施設経理区分")
        SQL.AppendLine("WHERE")
        ' Opened for update with pessimistic locking. In new mode this set is expected to be
        ' empty; in edit mode it holds the record being changed.
        SQL.AppendLine("  Code = " + lblCode.Text)

        RS = New Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        Try
            If Not EditMode Then

                SQL = New StringBuilder

                SQL.AppendLine("SELECT")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_月次締")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " + lblCode.Text)

                Dim RSGJ As New Recordset
                RSGJ.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

                Try
                    ' In new mode, a row that already uses this Code stops the save. Both
                    ' recordsets are still closed by their Finally blocks.
                    If Not RS.EOF Then
                        MsgBox("Error", MsgBoxStyle.Critical, Text)
                        Exit Sub
                    Else

                        RSGJ.AddNew()
                        RSGJ("ID").Value = GetMaxID("M_月次締", "ID")
                        RSGJ("事業区分").Value = [lblCode].Text
                        ' January is turned into December of the previous year; any other month is
                        ' kept and only normalised, so "04" becomes "4". The text boxes themselves
                        ' change, so 開始年月日 below is stored from the adjusted values too. For
                        ' example, input 2025/1 saves Year 2024, Month 12 and 開始年月日 2024/12/1.
                        If CDbl(txtStartMonth.Text) = 1 Then
                            txtStartYear.Text = CStr(CShort(txtStartYear.Text) - 1)
                            txtStartMonth.Text = "12"
                        Else
                            txtStartMonth.Text = CStr(CShort(txtStartMonth.Text))
                        End If

                        RSGJ("Year").Value = txtStartYear.Text
                        RSGJ("Month").Value = txtStartMonth.Text
                        RSGJ("処理フラグ").Value = False
                        RSGJ.Update()
                    End If
                Finally
                    RSGJ.Close()
                End Try

                RS.AddNew()
                RS("Code").Value = [lblCode].Text
                ' Combo index 0 maps to 経理区分 1, the inverse of the mapping in comEdit_Click.
                RS("経理区分").Value = Me.cmbKeiriType.SelectedIndex + 1
                RS("区分名").Value = Trim(txtKeiriName.Text)
                RS("印刷タイトル").Value = Trim(txtTitleName.Text)
                RS("開始年月日").Value = txtStartYear.Text + "/" + txtStartMonth.Text + "/1"
                If Me.rbUsed.Checked = True Then
                    RS("就労科目使用").Value = 1
                ElseIf Me.rbNotUsed.Checked = True Then
                    RS("就労科目使用").Value = 0
                End If

                ' Checked after the January adjustment, so only a start month of 3 sets 決算処理中.
                If CShort(txtStartMonth.Text) = 3 Then
                    RS("決算処理中").Value = True
                End If
            Else
                ' Edit mode leaves Code, 経理区分 and 開始年月日 as they are stored.
                RS("区分名").Value = Trim(txtKeiriName.Text)
                RS("印刷タイトル").Value = Trim(txtTitleName.Text)
                If Me.rbUsed.Checked = True Then
                    RS("就労科目使用").Value = 1
                ElseIf Me.rbNotUsed.Checked = True Then
                    RS("就労科目使用").Value = 0
                End If
            End If

            RS.Update()
        Finally
            RS.Close()
        End Try

        '年次更新後の登録のために追加---------------------

        comAddNew.Enabled = True
        ' comAddNew is re-enabled just above only when the save gets this far, and comClose_Click
        ' checks that flag. ClearText below runs TextMask(False), which disables comDelete again.
        comDelete.Enabled = True

        Call ViewStartText(False)
        Call ClearText()
        Call Disp_Grid()

    End Sub

    ''' <summary>
    ''' Fills the category-type combo from M_経理区分, resets the form and loads the grid. When no
    ''' category exists yet, it starts adding one straight away.
    ''' </summary>
    Private Sub frmEnt_Keiri_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Call EnableDoubleBuffering(grdKeiri)
        Call EnableDoubleBuffering(grdSyuurou)

        Dim Rs1 As Recordset
        Dim Rs2 As Recordset
        Dim NoRecord As Object

        cmbKeiriType.Items.Clear()

        Dim SQL As New StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_経理区分")
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine("  Code")

        Rs1 = New Recordset
        Rs1.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            Do Until Rs1.EOF = True
                With Me.cmbKeiriType
                    If Rs1("区分名").Value <> "" Or Not IsDBNull(Rs1("区分名").Value) Then
                        ' Each combo item stores its M_経理区分 Code as item data next to its name.
                        ' Items are added in Code order, which comEdit_Click and comEntery_Click
                        ' rely on when converting between index and code.
                        .Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(CStr(Rs1("区分名").Value), CInt(Rs1("Code").Value)))
                    End If
                End With
                Rs1.MoveNext()
            Loop
        Finally
            Rs1.Close()
        End Try

        ' ClearText below sets the index back to 0, so this value does not last.
        cmbKeiriType.SelectedIndex = 1

        Call ViewStartText(False)
        Call ClearText()
        Call Disp_Grid()

        TargetForm = Me

        TargetForm = Nothing

        lblMsg.Text = ""
        ProgressBar1.Visible = False

        SQL = New StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_施設経理区分")

        Rs2 = New Recordset
        Rs2.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            NoRecord = Rs2.EOF
        Finally
            Rs2.Close()
        End Try

        ' If M_施設経理区分 is empty, the form opens directly in add mode through a simulated click.
        If NoRecord = True Then
            Call comAddNew.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Resets every input to its empty default and locks the inputs through TextMask(False). The
    ''' combo needs at least one item, because index 0 is assigned.
    ''' </summary>
    Private Sub ClearText()
        lblCode.Text = ""
        txtKeiriName.Text = ""
        txtTitleName.Text = ""
        Me.cmbKeiriType.SelectedIndex = 0
        txtStartYear.Text = ""
        txtStartMonth.Text = ""

        Call TextMask(False)

        Me.rbNotUsed.Checked = True
        Me.rbUsed.Checked = False
    End Sub
    ''' <summary>
    ''' Switches the name and title boxes, the radio buttons and the Delete, Save and Cancel buttons
    ''' between editable and locked. It changes only cmbKeiriType's colour, not its Enabled state.
    ''' Enabling txtKeiriName disables grdKeiri through txtKeiriName_EnabledChanged, so selecting a
    ''' row cannot reload the form during an edit.
    ''' </summary>
    Private Sub TextMask(ByRef Value As Boolean)
        If Value = True Then
            txtKeiriName.Enabled = True
            txtKeiriName.BackColor = SystemColors.Window
            txtTitleName.Enabled = True
            txtTitleName.BackColor = SystemColors.Window
            cmbKeiriType.BackColor = SystemColors.Control
            comDelete.Enabled = True
            comEntery.Enabled = True
            comCancel.Enabled = True
            rbNotUsed.Enabled = True
            rbUsed.Enabled = True
        Else
            txtKeiriName.Enabled = False
            txtKeiriName.BackColor = SystemColors.Control
            txtTitleName.Enabled = False
            txtTitleName.BackColor = SystemColors.Control
            cmbKeiriType.BackColor = SystemColors.Control
            comDelete.Enabled = False
            comEntery.Enabled = False
            comCancel.Enabled = False
            rbNotUsed.Enabled = False
            rbUsed.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Enables or locks the start year and month boxes and their labels, and sets the matching
    ''' background colour.
    ''' </summary>
    Private Sub ViewStartText(ByRef Value As Boolean)
        txtStartYear.Enabled = Value
        lblYear.Enabled = Value
        txtStartMonth.Enabled = Value
        lblMonth.Enabled = Value

        If Value Then
            txtStartYear.BackColor = SystemColors.Window
            txtStartMonth.BackColor = SystemColors.Window
        Else
            txtStartYear.BackColor = SystemColors.Control
            txtStartMonth.BackColor = SystemColors.Control
        End If
    End Sub

    ''' <summary>
    ''' Runs the deferred table building for categories saved with テーブル追加済み False, mirrors them into
    ''' the TempMdbName file when IsSangatuCheck allows, fills missing print titles, and refreshes
    ''' frmSimpleMenu's combo and group 1. It never cancels the close: eventArgs.Cancel is written
    ''' back with the value it came in with.
    ''' </summary>
    Private Sub frmEnt_Keiri_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim CloseReason As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        Dim KeiriSyubetu As String = ""
        Dim LastCode As Short = 0
        Dim PaperSize As Short = 0

        Dim RecordCount As Integer = 0

        Dim UpFlg As Boolean = False
        Dim OtherYear As Boolean = False
        Dim IsKamokuKihon As Boolean = False

        Dim SQL As New StringBuilder

        'テーブルが作成されていない経理区分の件数を取得する
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  COUNT(*) AS RecordCount")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_施設経理区分")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  テーブル追加済み = False")

        Dim RS As New Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        Try
            If Not RS.EOF Then
                ' This count sizes Key and Value. With a count of 0, ReDim to -1 gives empty
                ' arrays.
                RecordCount = CInt(RS("RecordCount").Value)
            End If
        Finally
            RS.Close()
        End Try

        Dim Key() As Short
        Dim Value() As Short
        ReDim Key(RecordCount - 1)
        ReDim Value(RecordCount - 1)

        SQL = New StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_施設経理区分")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  テーブル追加済み = False")

        RS = New Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        Try

            If Not RS.EOF Then
                Dim i As Short = 0
                ' Whether M_科目基本 has rows decides AddRecord's source: that table when it does, and
                ' the type's KamokuData.txt otherwise.
                IsKamokuKihon = CheckKamokuKihon()

                Do Until RS.EOF
                    lblMsg.Text = CStr(RS("区分名").Value & " 作成中．．．")
                    ' DoEvents lets the progress label repaint before the long AddRecord run for
                    ' each category.
                    Application.DoEvents()
                    ' Key and Value collect the Code and 経理区分 of each category built successfully,
                    ' indexed by i, for the next-year copy below.
                    If AddRecord(RS("経理区分").Value, RS("Code").Value, IsKamokuKihon) Then

                        Key(i) = CShort(RS("Code").Value)
                        Value(i) = CShort(RS("経理区分").Value)

                        ' Marking the row makes later closes skip it. AddRecord returns False on an
                        ' error, so a category that was not built stays unmarked.
                        RS("テーブル追加済み").Value = True
                        RS.Update()
                        UpFlg = True

                        i = CShort(i + 1)
                    End If
                    RS.MoveNext()
                Loop
                ' Trims the arrays to the i successes. If none succeeded, the arrays become empty
                ' and the next-year loop runs zero times.
                ReDim Preserve Key(i - 1)
                ReDim Preserve Value(i - 1)
            End If
        Finally
            RS.Close()
        End Try

        OtherYear = IsSangatuCheck()

        Dim TmpDB As Connection

        ' The next-year copy runs only when a category was built just now and IsSangatuCheck
        ' reports that the TempMdbName file is in use for the coming year.
        If OtherYear And UpFlg Then
            MsgBox("次年度にもサービス区分を追加します。", MsgBoxStyle.Exclamation, Text)

            TmpDB = New Connection
            DBOpen(TmpDB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TempMdbName)
            Try
                '次年度作成時に基本科目がない場合はインポートする
                IsKamokuKihon = CheckKamokuKihon()
                If IsKamokuKihon Then
                    If CheckKihonKamokuTable(DB, TmpDB) Then
                        Call NextImportKihonKamoku(DB, TmpDB)
                    End If
                End If

                Dim i As Short
                For i = 0 To UBound(Key)

                    '翌年度のサービス区分が作成されていない場合は翌年度のサービス区分を作成する
                    SQL = New StringBuilder
                    SQL.AppendLine("SELECT")
                    SQL.AppendLine("  *")
                    SQL.AppendLine("FROM")
                    SQL.AppendLine("  M_施設経理区分")
                    SQL.AppendLine("WHERE")
                    SQL.AppendLine("  Code = " + CStr(Key(i)))

                    Dim rsn As New Recordset
                    rsn.Open(SQL.ToString, TmpDB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
                    Try
                        ' A Code that already exists in the next-year file is skipped with a
                        ' message, and no close row or accounts are made for it there.
                        If rsn.EOF Then
                            SQL = New StringBuilder
                            SQL.AppendLine("SELECT")
                            SQL.AppendLine("  *")
                            SQL.AppendLine("FROM")
                            SQL.AppendLine("  M_施設経理区分")
                            SQL.AppendLine("WHERE")
                            SQL.AppendLine("  Code = " + CStr(Key(i)))

                            RS = New Recordset
                            RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                            Try
                                lblMsg.Text = CStr(RS("区分名").Value & " 作成中．．．")
                                Application.DoEvents()
                                rsn.AddNew()
                                rsn("Code").Value = RS("Code").Value
                                rsn("区分名").Value = RS("区分名").Value
                                rsn("開始年月日").Value = RS("開始年月日").Value
                                rsn("経理区分").Value = RS("経理区分").Value
                                rsn("指針区分").Value = RS("指針区分").Value
                                ' The copied テーブル追加済み value is True, because only categories just
                                ' marked built are in Key. The next-year row therefore counts as
                                ' built, and AddRecord below creates its accounts directly.
                                rsn("テーブル追加済み").Value = RS("テーブル追加済み").Value
                                rsn("印刷タイトル").Value = RS("印刷タイトル").Value
                                ' 決算処理中 always starts as False in the next-year file.
                                rsn("決算処理中").Value = False
                                rsn("就労科目使用").Value = RS("就労科目使用").Value
                                rsn.Update()

                            Finally
                                RS.Close()
                            End Try

                        Else
                            MessageBox.Show(Me, "番号 = " + CStr(Key(i)) + " は次年度データに登録済みです。" + vbCrLf + "登録が必要な場合は年次更新後に追加してください。", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Continue For
                        End If
                    Finally
                        rsn.Close()
                    End Try

                    Dim MaxID As Integer

                    '月次締の作成
                    SQL = New StringBuilder

                    SQL.AppendLine("SELECT")
                    SQL.AppendLine("  MAX(ID) AS MAXID")
                    SQL.AppendLine("FROM")
                    SQL.AppendLine("  M_月次締")

                    RS = New Recordset
                    RS.Open(SQL.ToString, TmpDB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                    Try
                        If Not RS.EOF Then
                            ' The next-year close row gets an ID one above the highest ID in that
                            ' file's M_月次締.
                            MaxID = CInt(RS("MAXID").Value) + 1
                        Else
                            MaxID = 1
                        End If
                    Finally
                        RS.Close()
                    End Try

                    SQL = New StringBuilder

                    SQL.AppendLine("SELECT")
                    SQL.AppendLine("  *")
                    SQL.AppendLine("FROM")
                    SQL.AppendLine("  M_月次締")

                    RS = New Recordset
                    RS.Open(SQL.ToString, TmpDB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

                    Try
                        RS.AddNew()
                        RS("ID").Value = MaxID
                        RS("事業区分").Value = Key(i)

                        ' The next-year close row is April of the following fiscal year.
                        ' OperateYear 2024 with OperateMonth 10 gives Year 2025, and OperateYear
                        ' 2025 with OperateMonth 2 also gives 2025.
                        If OperateMonth <= 3 Then
                            RS("Year").Value = OperateYear
                        Else
                            RS("Year").Value = OperateYear + 1
                        End If

                        RS("Month").Value = 4

                        RS("処理フラグ").Value = False

                        RS.Update()
                    Finally
                        RS.Close()
                    End Try

                    ' AddRecord always works on the global DB, so DB is reopened on TempMdbName to
                    ' build this category's accounts in the next-year file. It is reopened on
                    ' mdbName in Finally, even if AddRecord throws. Value(i) is passed as the
                    ' category's 経理区分 and Key(i) as its Code.
                    DB.Close()
                    Call DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TempMdbName)
                    Try
                        Call AddRecord(Value(i), Key(i), IsKamokuKihon)
                    Finally
                        DB.Close()
                        Call DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + mdbName)
                    End Try
                Next i
            Finally
                TmpDB.Close()
            End Try
        End If

        SQL = New StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_施設経理区分")

        RS = New Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        Try

            If Not RS.EOF Then

                Do Until RS.EOF = True

                    '印刷タイトルが空白の場合には、設定する
                    If IsDBNull(RS("印刷タイトル").Value) = True Then
                        ' A missing print title is filled with the first seven characters of 区分名
                        ' for every row, not only for new ones.
                        RS("印刷タイトル").Value = Strings.Left(CType(RS("区分名").Value, String), 7)
                        RS.Update()
                    End If

                    RS.MoveNext()

                Loop

            End If
        Finally
            RS.Close()
        End Try

        '2009/11/29 ---------------------------------------------
        '経理状況の経理区分を更新する
        Dim UseCode As Short = 0

        ' The menu's list and group 1 are refreshed only when the menu has a selection.
        If frmSimpleMenu.cmbKeiriType.SelectedIndex >= 0 Then
            'アクティブだったコードを取得
            With frmSimpleMenu
                ' Remembers the menu's currently selected Code before the menu's combo is cleared
                ' and refilled.
                UseCode = CShort(Microsoft.VisualBasic.Compatibility.VB6.GetItemData(CType(.cmbKeiriType, Control), .cmbKeiriType.SelectedIndex))

                '-------------------
                .cmbKeiriType.Items.Clear()

                SQL = New StringBuilder

                SQL.AppendLine("SELECT")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_施設経理区分")
                SQL.AppendLine("ORDER BY")
                SQL.AppendLine("  Code")

                RS = New Recordset
                RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                Try
                    If Not RS.EOF Then
                        KeiriSyubetu = ""
                        Do Until RS.EOF = True
                            ' KeiriSyubetu collects every Code, named or not, and becomes a string
                            ' such as "1,2,5" once the trailing comma is cut. Only rows with a
                            ' non-empty 区分名 reach the combo and set LastCode.
                            KeiriSyubetu = KeiriSyubetu & RS("Code").Value & ","
                            'サービス区分名が空でない場合だけ表示する
                            If Not IsDBNull(RS("区分名").Value) AndAlso RS("区分名").Value.ToString() <> "" Then
                                .cmbKeiriType.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(CType(RS("区分名").Value, String), CInt(RS("Code").Value)))
                                LastCode = CShort(RS("Code").Value)
                            End If
                            RS.MoveNext()
                        Loop
                        KeiriSyubetu = Strings.Left(KeiriSyubetu, Len(KeiriSyubetu) - 1)
                    Else
                        MessageBox.Show(Me, "サービス区分が設定されていません。" + vbCrLf + "[各種設定] - [ｻｰﾋﾞｽ区分設定]で設定してください。", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Finally
                    RS.Close()
                End Try

                'コンボボックスも増えた分まで用紙サイズが選択出来ないとまずいので、用紙サイズを2と3で判断
                If .cmbKeiriType.Items.Count <= 6 Then
                    ' More than six combo items selects paper size 3, otherwise 2; for example,
                    ' seven categories give 3.
                    PaperSize = 2 'A4
                ElseIf .cmbKeiriType.Items.Count > 6 Then
                    PaperSize = 3 'A3
                End If

                ' Both branches select LastCode, because the Else branch runs only when UseCode
                ' equals LastCode. The menu therefore ends on the highest Code that has a name.
                If LastCode <> UseCode Then
                    SetComboBox(frmSimpleMenu.cmbKeiriType, LastCode)
                Else
                    SetComboBox(frmSimpleMenu.cmbKeiriType, UseCode)
                End If

                '-----------------

            End With

            ' Group 1 always receives the full code list. An existing row is renamed and updated,
            ' and a missing one is created with Code 1.
            If KeiriSyubetu <> "" Then
                SQL = New StringBuilder

                SQL.AppendLine("SELECT")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_グループ")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  Code = 1")

                RS = New Recordset
                RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
                Try
                    If Not RS.EOF Then
                        RS("グループ名").Value = "決算集計"
                        RS("経理区分").Value = KeiriSyubetu
                        RS("用紙サイズ").Value = PaperSize
                    Else
                        RS.AddNew()
                        RS("Code").Value = 1
                        RS("グループ名").Value = "全集計"
                        RS("経理区分").Value = KeiriSyubetu
                        RS("用紙サイズ").Value = PaperSize
                    End If

                    RS.Update()
                Finally
                    RS.Close()
                End Try
            End If
        End If
        '2009/11/29 ---------------------------------------------

        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Copies every row of M_科目基本 and M_科目基本履歴 from the mdbName file into NEXT_DB through Jet's IN
    ''' clause. Each statement's failure is caught and ignored, so the second insert still runs
    ''' after the first fails.
    ''' </summary>
    Private Sub NextImportKihonKamoku(ByVal NOW_DB As Connection, ByVal NEXT_DB As Connection)
        Dim SQL As New StringBuilder
        SQL.AppendLine("INSERT INTO M_科目基本")
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        ' Quotes in the file path are doubled to keep the IN literal intact.
        SQL.AppendLine("  M_科目基本 IN '" + Replace(mdbName, "'", "''") + "'")
        Try
            NEXT_DB.Execute(SQL.ToString)
        Catch ex As Exception

        End Try

        SQL = New StringBuilder
        SQL.AppendLine("INSERT INTO M_科目基本履歴")
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目基本履歴 IN '" + Replace(mdbName, "'", "''") + "'")
        Try
            NEXT_DB.Execute(SQL.ToString)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' 科目基本が無い場合はtrueを返す
    ''' </summary>
    ''' <param name="NOW_DB">今年度のMDB</param>
    ''' <param name="NEXT_DB">翌年度のMDB</param>
    ''' <returns></returns>
    Private Function CheckKihonKamokuTable(ByVal NOW_DB As Connection, ByVal NEXT_DB As Connection) As Boolean
        ' Returns True only when the current file has M_科目基本 and NEXT_DB did not, in which case
        ' both tables have just been created in NEXT_DB. The caller therefore imports only into
        ' freshly made tables.
        Dim ret As Boolean = False
        If ClassMdbUtils.TableExist(NOW_DB, "M_科目基本") Then
            If Not ClassMdbUtils.TableExist(NEXT_DB, "M_科目基本") Then
                '科目基本テーブルの作成
                CreateKihonKamokuTable(NEXT_DB)
                CreateKihonKamokuRirekiTable(NEXT_DB)
                ret = True
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' M_科目基本テーブル生成
    ''' </summary>
    ''' <param name="DB">データベース</param>
    Private Sub CreateKihonKamokuTable(ByVal DB As Connection)
        ' The column list matches the fields AddRecord copies from M_科目基本 into M_科目, plus ID. Any
        ' error from CREATE TABLE is caught and ignored.
        Dim SQL As New StringBuilder

        SQL.AppendLine("CREATE TABLE M_科目基本 (")
        SQL.AppendLine("  ID LONG,")
        SQL.AppendLine("  固定コード LONG,")
        SQL.AppendLine("  科目コード LONG,")
        SQL.AppendLine("  表示コード LONG,")
        SQL.AppendLine("  フリガナ TEXT(60),")
        SQL.AppendLine("  科目名 TEXT(40),")
        SQL.AppendLine("  印刷科目名 TEXT(50),")
        SQL.AppendLine("  種別 LONG,")
        SQL.AppendLine("  経理区分 LONG,")
        SQL.AppendLine("  事業区分 LONG,")
        SQL.AppendLine("  印刷科目 LONG,")
        SQL.AppendLine("  表示区分 LONG,")
        SQL.AppendLine("  処理区分 INTEGER,")
        SQL.AppendLine("  借貸区分 BYTE,")
        SQL.AppendLine("  消費税区分 BYTE,")
        SQL.AppendLine("  集計先コード LONG,")
        SQL.AppendLine("  収支集計先コード LONG,")
        SQL.AppendLine("  事業集計先コード LONG,")
        SQL.AppendLine("  分類コード LONG,")
        SQL.AppendLine("  変更不可 YESNO,")
        SQL.AppendLine("  補助科目設定 YESNO,")
        SQL.AppendLine("  補助科目設定不可 YESNO,")
        SQL.AppendLine("  部門設定 YESNO,")
        SQL.AppendLine("  使用 YESNO,")
        SQL.AppendLine("  改ページ BYTE,")
        SQL.AppendLine("  税率 SINGLE,")
        SQL.AppendLine("  レベル LONG,")
        SQL.AppendLine("  親レコード YESNO,")
        SQL.AppendLine("  月次貸借対照_集計先 LONG,")
        SQL.AppendLine("  月次収支_集計先 LONG,")
        SQL.AppendLine("  月次事業_集計先 LONG,")
        SQL.AppendLine("  月次試算表_集計先 LONG,")
        SQL.AppendLine("  資金日計表_集計先 LONG,")
        SQL.AppendLine("  基準科目 LONG,")
        SQL.AppendLine("  本則消費税区分 LONG,")
        SQL.AppendLine("  簡易消費税区分 LONG,")
        SQL.AppendLine("  就労フラグ1 LONG,")
        SQL.AppendLine("  就労フラグ2 LONG")
        SQL.AppendLine(")")

        Try
            DB.Execute(SQL.ToString)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' M_科目基本履歴テーブル生成
    ''' </summary>
    ''' <param name="DB">データベース</param>
    Private Sub CreateKihonKamokuRirekiTable(ByVal DB As Connection)
        ' Any error from this CREATE TABLE is ignored, the same as for M_科目基本.
        Dim SQL As New StringBuilder
        SQL.AppendLine("CREATE TABLE M_科目基本履歴 (")
        SQL.AppendLine("  ID LONG,")
        SQL.AppendLine("  ファイル日付 LONG,")
        SQL.AppendLine("  ファイル時刻 LONG,")
        SQL.AppendLine("  更新日付 LONG,")
        SQL.AppendLine("  更新時刻 LONG")
        SQL.AppendLine(")")

        Try
            DB.Execute(SQL.ToString)
        Catch ex As Exception
        End Try
    End Sub

    Private Function CheckKamokuData() As Boolean
        CheckKamokuData = False

        Dim folderName As String = ""
        ' The text driver treats this folder as the database and each file in it as a table, so
        ' KamokuData.txt is queried like a table below.
        folderName = My.Application.Info.DirectoryPath + "\会計基準_Data"

        Dim DBT As Connection
        DBT = New Connection
        DBT.Open("Driver={Microsoft Text Driver (*.txt; *.csv)};DBQ=" & folderName & ";Extensions=csv;", "", "", -1)
        Try
            Dim SQL As New StringBuilder

            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  [KamokuData.txt]")

            Dim RST As New Recordset
            RST.Open(SQL.ToString, DBT, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                ' Returns True when KamokuData.txt has a 基準科目 column. Only the column names are
                ' inspected, not the rows.
                For i As Integer = 0 To RST.Fields.Count - 1
                    If RST.Fields(i).Name = "基準科目" Then
                        CheckKamokuData = True
                        Exit For
                    End If
                Next
            Finally
                RST.Close()
            End Try
        Finally
            DBT.Close()
        End Try

    End Function

    Private Function CheckKamokuKihon() As Boolean

        CheckKamokuKihon = False

        ' True only when M_科目基本 exists in DB and has at least one row. An empty table counts the
        ' same as a missing one.
        If ClassMdbUtils.TableExist(DB, "M_科目基本") Then
            '科目基本テーブルからレコードを取得する
            Dim SQL As New StringBuilder

            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目基本")

            Dim RS As New Recordset
            RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try

                If Not RS.EOF Then
                    CheckKamokuKihon = True
                End If
            Finally
                RS.Close()
            End Try
        End If
    End Function

    Private Function AddRecord(ByRef KeiriType As Integer, ByRef B_Code As Integer, ByVal KamokuBase As Boolean) As Boolean
        Dim RS2 As Recordset
        Dim wConnect As Connection = Nothing
        Dim wConnect_Str As StringBuilder

        Dim FolderName As String = ""
        Dim maxID As Integer
        Dim GA_MaxID As Integer
        Dim KMK_MaxID As Integer
        Dim recordCount As Integer = 0
        Dim fields() As Object = New Object(38) {}

        recordCount = 0

        ' For each source row, a M_科目金額 row and a M_科目 row are added with one shared new ID, and
        ' 経理区分 and 事業区分 are set from the parameters. The transaction starts first, so every exit
        ' below either rolls back or commits. The function returns True only after the commit.
        DB.BeginTrans()

        ' Only types 1 and 2 pick a folder. Any other type leaves FolderName empty, so the file
        ' check below fails and the function returns False.
        Select Case KeiriType
            Case 1  ' 決算
                FolderName = My.Application.Info.DirectoryPath + "\会計基準_Data"
            Case 2  ' 指導
                FolderName = My.Application.Info.DirectoryPath + "\指導指針_Data"
        End Select

        Dim SQL As New StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")

        Dim RsKK As New Recordset
        Dim RsKK_KG As New Recordset

        RsKK.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        SQL = New StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("   M_科目金額")

        RsKK_KG.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        ' New IDs start above the larger of the two values GetMaxID returns, so one ID fits both
        ' tables. For example, 120 for M_科目 and 95 for M_科目金額 give a first ID of 121.
        maxID = GetMaxID("M_科目", "ID")
        GA_MaxID = GetMaxID("M_科目金額", "ID")

        KMK_MaxID = GA_MaxID
        If maxID > GA_MaxID Then
            KMK_MaxID = maxID
        End If

        Try
            ' The text file must exist even when KamokuBase selects M_科目基本, because this check
            ' runs before that choice is made.
            If Not System.IO.File.Exists(FolderName + "\KamokuData.txt") Then
                MessageBox.Show(Me, "科目データが見つからなかったため科目が生成できませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                RsKK.Close()
                RsKK_KG.Close()
                DB.RollbackTrans()
                Exit Function
            End If
        Catch ex As Exception

        End Try

        ' True reads the rows from M_科目基本 in DB; False reads KamokuData.txt through a separate
        ' text-driver connection. Both sources must supply every column copied below.
        If KamokuBase Then
            SQL = New StringBuilder

            SQL.AppendLine("SELECT")
            SQL.AppendLine("  COUNT(*) AS 科目数")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目基本")

            RS2 = New Recordset
            RS2.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try

                If Not RS2.EOF Then recordCount = CType(RS2.Fields("科目数").Value, Integer)

            Finally
                RS2.Close()
            End Try

            SQL = New StringBuilder

            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目基本")

            RS2 = New Recordset
            RS2.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Else
            wConnect = New Connection
            wConnect.Open("Driver={Microsoft Text Driver (*.txt; *.csv)};DBQ=" + FolderName + ";Extensions=csv;", "", "", -1)

            wConnect_Str = New StringBuilder

            wConnect_Str.AppendLine("SELECT")
            wConnect_Str.AppendLine("  COUNT(*) AS RecordCount")
            wConnect_Str.AppendLine("FROM")
            wConnect_Str.AppendLine("  [KamokuData.txt]")

            RS2 = New Recordset
            RS2.Open(wConnect_Str.ToString, wConnect, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Try

                If Not RS2.EOF Then recordCount = CType(RS2.Fields("RecordCount").Value, Integer)

            Finally
                RS2.Close()
            End Try

            wConnect_Str = New StringBuilder

            wConnect_Str.AppendLine("SELECT")
            wConnect_Str.AppendLine("  *")
            wConnect_Str.AppendLine("FROM")
            wConnect_Str.AppendLine("  [KamokuData.txt]")

            RS2 = New Recordset
            RS2.Open(wConnect_Str.ToString, wConnect, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        End If

        Try
            Try

                If Not RS2.EOF Then
                    ProgressBar1.Visible = True
                    ProgressBar1.Minimum = 0
                    ' Maximum is the row count plus one, and the increment stops at Maximum, so a
                    ' count that does not match the rows cannot push Value out of range.
                    ProgressBar1.Maximum = recordCount + 1
                    ProgressBar1.Value = 0
                    maxID = KMK_MaxID + 1
                    Do Until RS2.EOF
                        RsKK_KG.AddNew()
                        RsKK_KG.Fields("ID").Value = maxID
                        RsKK_KG.Fields("固定コード").Value = RS2.Fields("固定コード").Value
                        RsKK_KG.Fields("事業区分").Value = B_Code
                        RsKK_KG.Update()

                        RsKK.AddNew()
                        RsKK.Fields("ID").Value = maxID
                        RsKK.Fields("固定コード").Value = RS2.Fields("固定コード").Value
                        RsKK.Fields("科目コード").Value = RS2.Fields("科目コード").Value
                        RsKK.Fields("表示コード").Value = RS2.Fields("表示コード").Value
                        RsKK.Fields("フリガナ").Value = RS2.Fields("フリガナ").Value
                        RsKK.Fields("科目名").Value = RS2.Fields("科目名").Value
                        RsKK.Fields("印刷科目名").Value = RS2.Fields("印刷科目名").Value
                        RsKK.Fields("種別").Value = RS2.Fields("種別").Value
                        ' 経理区分 and 事業区分 come from the parameters, not from the source row.
                        RsKK.Fields("経理区分").Value = KeiriType
                        RsKK.Fields("事業区分").Value = B_Code
                        RsKK.Fields("印刷科目").Value = RS2.Fields("印刷科目").Value
                        RsKK.Fields("表示区分").Value = RS2.Fields("表示区分").Value
                        RsKK.Fields("処理区分").Value = RS2.Fields("処理区分").Value
                        RsKK.Fields("借貸区分").Value = RS2.Fields("借貸区分").Value
                        RsKK.Fields("消費税区分").Value = RS2.Fields("消費税区分").Value
                        RsKK.Fields("集計先コード").Value = RS2.Fields("集計先コード").Value
                        RsKK.Fields("収支集計先コード").Value = RS2.Fields("収支集計先コード").Value
                        RsKK.Fields("事業集計先コード").Value = RS2.Fields("事業集計先コード").Value
                        RsKK.Fields("分類コード").Value = RS2.Fields("分類コード").Value
                        RsKK.Fields("変更不可").Value = RS2.Fields("変更不可").Value
                        RsKK.Fields("補助科目設定").Value = RS2.Fields("補助科目設定").Value
                        RsKK.Fields("補助科目設定不可").Value = RS2.Fields("補助科目設定不可").Value
                        RsKK.Fields("部門設定").Value = RS2.Fields("部門設定").Value
                        RsKK.Fields("使用").Value = RS2.Fields("使用").Value
                        RsKK.Fields("改ページ").Value = RS2.Fields("改ページ").Value
                        RsKK.Fields("税率").Value = RS2.Fields("税率").Value
                        RsKK.Fields("レベル").Value = RS2.Fields("レベル").Value
                        RsKK.Fields("親レコード").Value = RS2.Fields("親レコード").Value
                        RsKK.Fields("月次貸借対照_集計先").Value = RS2.Fields("月次貸借対照_集計先").Value
                        RsKK.Fields("月次収支_集計先").Value = RS2.Fields("月次収支_集計先").Value
                        RsKK.Fields("月次事業_集計先").Value = RS2.Fields("月次事業_集計先").Value
                        RsKK.Fields("月次試算表_集計先").Value = RS2.Fields("月次試算表_集計先").Value
                        RsKK.Fields("資金日計表_集計先").Value = RS2.Fields("資金日計表_集計先").Value
                        RsKK.Fields("基準科目").Value = RS2.Fields("基準科目").Value
                        RsKK.Fields("本則消費税区分").Value = RS2.Fields("本則消費税区分").Value
                        RsKK.Fields("簡易消費税区分").Value = RS2.Fields("簡易消費税区分").Value
                        RsKK.Fields("就労フラグ1").Value = RS2.Fields("就労フラグ1").Value
                        RsKK.Fields("就労フラグ2").Value = RS2.Fields("就労フラグ2").Value

                        RsKK.Update()

                        RS2.MoveNext()

                        maxID = maxID + 1

                        If (ProgressBar1.Value < ProgressBar1.Maximum) Then
                            ProgressBar1.Value = ProgressBar1.Value + 1
                        End If

                    Loop
                End If
            Finally
                RS2.Close()
            End Try

            ProgressBar1.Value = 0

            ' Reached only after every row has been written. On any path that does not get here,
            ' AddRecord keeps its default False.
            DB.CommitTrans()
            AddRecord = True
        Catch ex As Exception
            DB.RollbackTrans()
            MessageBox.Show(Me, "科目が生成できませんでした。" + vbCrLf + ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' wConnect is created only for the text-file source, so the Nothing check covers the
            ' M_科目基本 path.
            If wConnect IsNot Nothing Then wConnect.Close()
            RsKK.Close()
            RsKK_KG.Close()

            ProgressBar1.Visible = False
        End Try

    End Function

    '全てのテキストボックスのKeyPressイベント
    Private Sub txtKeiriName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtKeiriName.KeyPress
        ' Enter becomes a Tab keystroke and is itself swallowed. Other keys go through
        ' ClassStrings.InputMaxLength, and a returned 0 cancels the key.
        Dim txt As TextBox
        Dim SKEY As Short

        txt = CType(eventSender, TextBox)
        SKEY = Asc(eventArgs.KeyChar)

        'Enterキー押下時
        If SKEY = System.Windows.Forms.Keys.Enter Then
            Call System.Windows.Forms.SendKeys.Send("{Tab}")
            SKEY = 0
        Else
            '入力桁数チェック
            SKEY = ClassStrings.InputMaxLength(txt, SKEY)

        End If

        ' Chr(0) marks a rejected key, and setting Handled below keeps it out of the box.
        eventArgs.KeyChar = CType(Chr(SKEY), Char)

        '無効なキーが押されたときは、イベントをキャンセルする
        If SKEY = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    '全てのコンボボックスのKeyPressイベント
    Private Sub cmbKeiriType_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbKeiriType.KeyPress

        ' Only Enter is intercepted and turned into a Tab; every other key passes through
        ' unchanged.
        Dim SKEY As Short = Asc(eventArgs.KeyChar)

        'Enterキー押下時
        If SKEY = System.Windows.Forms.Keys.Enter Then
            Call System.Windows.Forms.SendKeys.Send("{Tab}")
            SKEY = 0
        End If

        '無効なキーが押されたときは、イベントをキャンセルする
        eventArgs.KeyChar = CType(Chr(SKEY), Char)
        If SKEY = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    '全てのテキストボックスのKeyPressイベント
    Private Sub txtStartMonth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtStartMonth.KeyPress

        ' Accepts digits 0 to 9, Backspace and code 46. Keys.Delete equals 46, which is also the
        ' code of '.', so a period passes while other characters are dropped. Enter moves focus on
        ' by sending Tab.
        Dim SKEY As Short = Asc(eventArgs.KeyChar)

        'Enterキー押下時
        If SKEY = System.Windows.Forms.Keys.Enter Then
            Call System.Windows.Forms.SendKeys.Send("{Tab}")
            SKEY = 0
        End If

        '0～9とBackspace,ピリオドのみ有効とする
        If Not ((SKEY >= Asc("0") And SKEY <= Asc("9")) Or SKEY = System.Windows.Forms.Keys.Back Or SKEY = System.Windows.Forms.Keys.Delete) Then
            SKEY = 0
        End If

        '無効なキーが押されたときは、イベントをキャンセルする
        eventArgs.KeyChar = CType(Chr(SKEY), Char)
        If SKEY = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    '全てのテキストボックスのKeyPressイベント
    Private Sub txtStartYear_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtStartYear.KeyPress

        ' Same filter as txtStartMonth_KeyPress: digits, Backspace and code 46 pass, and Enter
        ' becomes Tab.
        Dim SKEY As Short = Asc(eventArgs.KeyChar)

        'Enterキー押下時
        If SKEY = System.Windows.Forms.Keys.Enter Then
            Call System.Windows.Forms.SendKeys.Send("{Tab}")
            SKEY = 0
        End If

        '0～9とBackspace,ピリオドのみ有効とする
        If Not ((SKEY >= Asc("0") And SKEY <= Asc("9")) Or SKEY = System.Windows.Forms.Keys.Back Or SKEY = System.Windows.Forms.Keys.Delete) Then
            SKEY = 0
        End If

        '無効なキーが押されたときは、イベントをキャンセルする
        eventArgs.KeyChar = CType(Chr(SKEY), Char)
        If SKEY = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    '全てのテキストボックスのKeyPressイベント
    Private Sub txtTitleName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTitleName.KeyPress
        Dim txt As TextBox
        Dim SKEY As Short

        txt = CType(eventSender, TextBox)
        ' Same Enter and length handling as txtKeiriName_KeyPress, applied to the title box.
        SKEY = Asc(eventArgs.KeyChar)

        'Enterキー押下時
        If SKEY = System.Windows.Forms.Keys.Enter Then
            Call System.Windows.Forms.SendKeys.Send("{Tab}")
            SKEY = 0
        Else
            '入力桁数チェック
            SKEY = ClassStrings.InputMaxLength(txt, SKEY)

        End If

        eventArgs.KeyChar = CType(Chr(SKEY), Char)

        '無効なキーが押されたときは、イベントをキャンセルする
        If SKEY = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Function IsSangatuCheck() As Boolean
        ' True when a separate TempMdbName file exists, DB is open on mdbName, and M_月次締 still has
        ' an unprocessed row for month 3, or for month 2 or 3 when JinendoKousin is Kousin_2.
        ' Callers use it to decide whether new categories must also be placed in the TempMdbName
        ' file.
        IsSangatuCheck = False

        ' The names are compared without regard to case. If both names point to the same file,
        ' there is no separate file to keep in step.
        If StrConv(mdbName, VbStrConv.Lowercase) <> StrConv(TempMdbName, VbStrConv.Lowercase) Then
            'テンプレートアクセスデータベースファイルが存在し、かつオープンしているのが通常DBか
            If System.IO.File.Exists(TempMdbName) AndAlso DB.ConnectionString.IndexOf(mdbName) > 0 Then
                Dim SQL As New StringBuilder

                SQL.AppendLine("SELECT")
                SQL.AppendLine("  COUNT(M_月次締.Month) AS COUNT_MONTH")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_月次締")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  M_月次締.処理フラグ = False")
                If JinendoKousin = CType(enumJinendoKousin.Kousin_2, Short) Then
                    SQL.AppendLine("  AND (M_月次締.Month = 2 OR M_月次締.Month = 3)")
                Else
                    SQL.AppendLine("  AND M_月次締.Month = 3")
                End If

                Dim RS_CNT As New Recordset
                RS_CNT.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                Try
                    ' COUNT without GROUP BY always returns one row, so the field is read without
                    ' an EOF check.
                    If RS_CNT.Fields("COUNT_MONTH").Value > 0 Then
                        IsSangatuCheck = True
                    End If
                Finally
                    RS_CNT.Close()
                End Try
            End If
        End If

    End Function

    ''' <summary>
    ''' 経理区分をダブルクリック選択した場合
    ''' </summary>
    Private Sub grdKeiri_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdKeiri.CellDoubleClick
        ' SelectionChanged only displays the row, so the double-click is what asks comEdit_Click
        ' to unlock it for editing.
        KeiriKubunView = False
        comEdit_Click(comEdit, New System.EventArgs())
    End Sub

    Private Sub txtKeiriName_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeiriName.EnabledChanged
        Dim txtName As TextBox = CType(sender, TextBox)

        ' The grid is usable only while the name box is locked, so the form and the grid cannot
        ' disagree during an edit.
        If txtName.Enabled Then
            grdKeiri.Enabled = False
        Else
            grdKeiri.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' グリッドの背景色を外部操作に合わせて変える
    ''' </summary>
    Private Sub grdKeiri_CellFormatting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles grdKeiri.CellFormatting
        Dim grd As DataGridView = CType(sender, DataGridView)

        ' A disabled grid is painted in the control colour, which makes the lock set by
        ' txtKeiriName_EnabledChanged visible.
        If grd.Enabled Then
            e.CellStyle.BackColor = SystemColors.Window
        Else
            e.CellStyle.BackColor = SystemColors.Control
        End If
    End Sub

    ''' <summary>
    ''' グリッドの行選択時に編集ボタンをクリック
    ''' </summary>
    Private Sub grdKeiri_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdKeiri.SelectionChanged
        ' Every selection change, including the reselection Disp_Grid makes after reloading, shows
        ' the row read-only in the input controls.
        KeiriKubunView = True
        comEdit_Click(comEdit, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' キー入力をカットする
    ''' </summary>
    Private Sub grdKeiri_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdKeiri.KeyPress
        ' Enter is marked as handled here, so it has no effect inside the grid.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Column positions used by SetGridCaption. Disp_Grid writes the same positions as the literals
    ''' 0 to 4.
    ''' </summary>
    Private Enum enumGrid
        No = 0
        Name = 1
        TansyukuName = 2
        SyurouKamoku = 3
        KeiriSyubetu = 4
    End Enum
End Class
