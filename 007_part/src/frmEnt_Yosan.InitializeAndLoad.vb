' Loads, rebuilds and tears down the budget entry form for one business type, driven by button
' clicks and form events. Load reads the M_科目 codes into a recordset that stays open for the
' form's life. It also works out the zero-based setting count SetUpCount from GetMaxCount and then
' calls ViewFlexGrid. The initialize button deletes one set of M_予算 rows, then either re-seeds it
' through InitYosan or steps SetUpCount back, and calls SetGridCaption, BildKamoku and Add_Price
' in turn. SetGridCaption and comInitialize_Click apply the same SetUpCount versus GetMaxCount()-1
' thresholds, so the button caption and the confirmation message agree, and closing purges
' all-zero budget rows and closes the shared recordset.
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports ADODB
Imports System.Text

Partial Friend Class frmEnt_Yosan
    Inherits System.Windows.Forms.Form

    '2012/08 追加 ver 4.4.0.23 -------------------- START
    '2012/08 追加 ver 4.4.0.23 -------------------- E N D

    Private Sub comInitialize_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comInitialize.Click
        Dim ans As Windows.Forms.DialogResult

        Dim MaxCount As Integer
        ' MaxCount is the highest setting count minus one, so GetMaxCount returning 3 gives
        ' MaxCount 2. It is read before the delete, so every branch below judges the state as it
        ' was when the button was pressed.
        MaxCount = GetMaxCount() - 1

        If optEditZenYosan.Checked = True Then
            ans = MessageBox.Show(Me, CopyYosanName_0 & " を初期化します。よろしいですか？", Me.Text, _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        Else
            ' The order of the tests matters: SetUpCount 0 always gets the initialize message,
            ' even when MaxCount is also 0. With MaxCount 2, SetUpCount 1 is offered an
            ' initialize, while SetUpCount 2, the last set, is offered a delete.
            If SetUpCount < 1 Then
                ans = MessageBox.Show(Me, CopyYosanName_1 & " を初期化します。よろしいですか？", Me.Text, _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            ElseIf SetUpCount < MaxCount Then
                ' StrConv with vbWide turns the count into full-width digits, so 1 is shown as
                ' "１".
                ans = MessageBox.Show(Me, VB.StrConv(VB6.Format(SetUpCount), vbWide) & "次補正予算 を初期化します。よろしいですか？", Me.Text, _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Else
                ans = MessageBox.Show(Me, VB.StrConv(VB6.Format(SetUpCount), vbWide) & "次補正予算 を削除します。よろしいですか？", Me.Text, _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            End If
        End If

        If ans = System.Windows.Forms.DialogResult.No Then
            ' Declining skips every database change but still falls through to PROC_EXIT, which
            ' clears the edit fields and re-enables the controls.
            GoTo PROC_EXIT
        End If

        Dim SB As New StringBuilder

        ' Layout of the grid and Frame1 is suspended so the rebuild repaints once; the Finally
        ' block resumes both even if the delete or a rebuild call throws.
        grdYosan.SuspendLayout()

        Call Frame1.SuspendLayout()

        Try
            SB.AppendLine("DELETE")
            SB.AppendLine("FROM")
            SB.AppendLine("  M_予算")
            SB.AppendLine("WHERE")
            SB.AppendLine("  事業区分 = " & BusinessType.ToString())

            If optEditZenYosan.Checked = True Then
                SB.AppendLine("  AND 設定回数 = 0")

            Else
                ' The set being edited is stored one above SetUpCount, so SetUpCount 2 deletes
                ' 設定回数 3, while the before-budget mode always targets 設定回数 0.
                SB.AppendLine("  AND 設定回数 = " & (SetUpCount + 1).ToString())
            End If

            DB.Execute(SB.ToString())

            If optEditZenYosan.Checked = False Then
                ' After the delete, the first set and any set below the last are re-seeded through
                ' InitYosan, while the last set is left deleted.
                If SetUpCount < 1 Then
                    Call InitYosan(0, 0)
                ElseIf SetUpCount < MaxCount Then
                    Call InitYosan(1, SetUpCount)
                End If
            End If

            If optEditZenYosan.Checked = False Then
                ' Only a deleted last set moves the count back: with MaxCount 2 and SetUpCount 2,
                ' SetUpCount becomes 1. The before-budget mode always resets to 0.
                If SetUpCount > 0 And SetUpCount >= MaxCount Then
                    SetUpCount = SetUpCount - 1
                End If
            Else
                SetUpCount = 0
            End If

            Me.GridViewing = True

            ' GetMaxCount is called again here instead of reusing MaxCount, so the title reflects
            ' the count after the delete.
            Call SetTitle(SetUpCount, GetMaxCount - 1)

            Call SetGridCaption()

            Call BildKamoku()

            Call Add_Price()

            Me.GridViewing = False

            If optEditZenYosan.Checked = False Then
                ' Cell indexing is (column, row): column 5 in the supplementary mode and column 4
                ' in the before-budget mode, both on row 4.
                grdYosan(5, 4).Selected() = True
            Else
                grdYosan(4, 4).Selected() = True
            End If

        Finally
            Frame1.ResumeLayout()
            grdYosan.Refresh()
            grdYosan.ResumeLayout()
        End Try

PROC_EXIT:
        Call ClearText()

        Call EditMode(False)

        optEditZenYosan.Enabled = True

        ' SetBeforeYosan receives SetUpCount after any decrement, and the unchanged value on the
        ' declined path.
        Call SetBeforeYosan(SetUpCount)

        _comPreviousNext_1.Enabled = True
        comCopy.Enabled = True
        comInitialize.Enabled = True
        grdYosan.Enabled = True
        grdYosan.Focus()
    End Sub

    Private Sub comReView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comReView.Click
        ' Focus returns to the grid only if the grid is still enabled after ReView.
        ReView(0)

        If grdYosan.Enabled Then
            grdYosan.Focus()
        End If
    End Sub

    Private Sub comSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comSearch.Click

        Dim Target As String
        ' Leading and trailing spaces are dropped, so a blank or spaces-only entry is rejected
        ' below.
        Target = VB.Trim(txtSearch.Text)

        If Target = "" Then
            MsgBox("検索文字列を入力してください。", MsgBoxStyle.Critical, Me.Text)
            txtSearch.Focus()
            ' The grid is re-enabled on the empty path too, as at the end of the method.
            grdYosan.Enabled = True
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        Dim found As Boolean
        found = False

        grdYosan.SuspendLayout()

        Try

            Dim I As Short
            ' The scan starts at the row below the current row and stops at the last row without
            ' wrapping, so matches on or above the current row are not reached. For example, with
            ' RowCount 10 and current row 3, rows 4 through 9 are checked; the loop index is a
            ' Short.
            For I = CShort(grdYosan.CurrentRow.Index + 1) To CShort(grdYosan.RowCount - 1)
                ' Only the account-name column is searched, and the first row whose text contains
                ' Target wins.
                If VB.InStr(grdYosan(enumGrid.KamokuName, I).Value, Target) <> 0 Then
                    '2014/1月 修正 ver 5.0.0.0 --------------------------------------------- START
                    grdYosan.FirstDisplayedScrollingRowIndex = I
                    ' The matching row is scrolled to the top, and the budget cell of the column
                    ' being edited is selected: Yosan_0 in the before-budget mode, Yosan_1
                    ' otherwise.
                    If optEditZenYosan.Checked = True Then
                        grdYosan(enumGrid.Yosan_0, I).Selected() = True 'セルを画面にも反映させる
                    Else
                        grdYosan(enumGrid.Yosan_1, I).Selected() = True 'セルを画面にも反映させる
                    End If
                    found = True
                    Exit For
                End If
            Next I

        Finally
            ' Layout and the normal cursor are restored before any not-found message appears.
            grdYosan.ResumeLayout()
            Cursor.Current = Cursors.Default
        End Try

        '2012/06 修正 ver 4.4.0.19 start
        If found = False Then
            MsgBox("検索文字列が見つかりません。", MsgBoxStyle.Exclamation, Me.Text)
        End If
        '2012/06 修正 ver 4.4.0.19 end

        grdYosan.Enabled = True

        grdYosan.Focus()

    End Sub

    Private Sub frmEnt_Yosan_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 brings the modifier flags down to the low bits: Shift gives
        ' 1, Control 2 and Alt 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            Case System.Windows.Forms.Keys.F3
                ' F3 runs the same search as the search button, continuing from the current row.
                comSearch_Click(comSearch, New System.EventArgs())
        End Select

    End Sub

    Private Sub frmEnt_Yosan_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' NotFoundFlage is cleared first because its value at the end of Load decides whether the
        ' form stays open or closes itself.
        NotFoundFlage = False

        MinimumSize = Size  '小さくできないサイズに初期値を設定する

        Me.Text = Me.Text & " - " & GetKeiriName()

        Call ClassMenu.MenuDisable(Me, 61536)

        Call EnableDoubleBuffering(Me.grdYosan)

        '内部取引印刷チェックボックスを起こす
        Call CheckBoxNaibu_CheckedChanged(CheckBoxNaibu, New System.EventArgs())

        Me.lblNowCalcu.Visible = False
        Me.ProgressBar1.Visible = False

        Me.lblKeiri.Text = " ｻｰﾋﾞｽ区分：【 " & GetKeiriName() & " 】"

        '2014/1月 修正 ver 5.0.0.0 ------------------------------------------- START
        If YosanInputMode = 0 Then
            ' YosanInputMode 0 means amounts are shown in thousands of yen; any other value means
            ' yen.
            Me.lblTani.Text = "（単位 ： 千円 ）"
        Else
            Me.lblTani.Text = "（単位 ： 円 ）"
        End If
        '2014/1月 修正 ver 5.0.0.0 ------------------------------------------- E N D
        Dim SB As StringBuilder

        If SelectedTaxCode = 0 Then
            ' The tax group is usable only when SelectedTaxCode is nonzero.
            GrpTax.Enabled = False
        Else
            GrpTax.Enabled = True
        End If

        ' DispFirst stays True until ViewFlexGrid has finished the first display.
        Me.DispFirst = True

        Call ClearText()

        SB = New StringBuilder
        '2013/11 修正 v5.0.0.0 ----------------------------------------------- START
        SB.AppendLine("SELECT")
        SB.AppendLine("  固定コード,")
        SB.AppendLine("  集計先コード,")
        SB.AppendLine("  収支集計先コード,")
        SB.AppendLine("  事業集計先コード,")
        SB.AppendLine("  事業区分,")
        SB.AppendLine("  分類コード")
        SB.AppendLine("FROM")
        SB.AppendLine("  M_科目")
        SB.AppendLine("WHERE")
        SB.AppendLine("  事業区分 = " & BusinessType.ToString())
        '2013/11 修正 v5.0.0.0 ----------------------------------------------- E N D
        RS_PubGetTotalCode = New Recordset
        ' RS_PubGetTotalCode is opened with a keyset cursor and pessimistic locking over this
        ' business type's M_科目 rows, and stays open until FormClosing closes it.
        RS_PubGetTotalCode.Open(SB.ToString(), DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        Call EditMode(False)

        '2014/1月 追加 ver 5.0.0.0 ---------------------------------------- START
        TargetForm = Me
        TargetForm = Nothing
        '2014/1月 追加 ver 5.0.0.0 ---------------------------------------- E N D

        '予算設定回数を取得
        SetUpCount = GetMaxCount()
        ' GetMaxCount minus one gives the zero-based SetUpCount, so 3 becomes 2. When it returns 0
        ' or less, SetUpCount keeps that value, and YosanAdd(0, 0) is called if M_予算 has no row
        ' with 設定回数 1 for this business type.
        If SetUpCount > 0 Then
            SetUpCount = SetUpCount - 1
        Else
            Dim RS_PubGetBudget_SetUp As Recordset
            SB = New StringBuilder
            SB.AppendLine("SELECT")
            SB.AppendLine(" *")
            SB.AppendLine("FROM")
            SB.AppendLine(" M_予算")
            SB.AppendLine("WHERE")
            SB.AppendLine(" 事業区分 = " & BusinessType.ToString())
            SB.AppendLine(" AND 設定回数 = 1")

            RS_PubGetBudget_SetUp = New Recordset
            RS_PubGetBudget_SetUp.Open(SB.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            ' The Finally block closes the read-only recordset whether or not YosanAdd throws.
            Try
                If RS_PubGetBudget_SetUp.EOF = True Then
                    Call YosanAdd(0, 0)
                End If
            Finally
                RS_PubGetBudget_SetUp.Close()
                RS_PubGetBudget_SetUp = Nothing
            End Try
        End If

        Call ViewFlexGrid()

        Me.DispFirst = False

        ' When NotFoundFlage was set during loading, the form closes through the close button
        ' handler instead of selecting a cell.
        If NotFoundFlage = False Then
            If optEditZenYosan.Checked = False Then
                ' This is the same starting cell as after initializing; the grid click handler
                ' then runs as if the user had clicked it.
                grdYosan(5, 4).Selected() = True
            Else
                grdYosan(4, 4).Selected() = True
            End If

            'グリッドをクリックしたときと同じ
            MSFlexGrid1_Click(grdYosan, New System.EventArgs())

            grdYosan.Focus()
        Else
            comClose_Click(comClose, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Empties the code, name, amount, memo, tax and tax-class fields and unchecks both checkboxes,
    ''' so no values from an earlier row remain after loading or initializing. Unchecking
    ''' CheckBoxNaibu raises its CheckedChanged handler when it was checked.
    ''' </summary>
    Private Sub ClearText()
        lblCodeView.Text = ""
        lblKamokuName.Text = ""
        txtYosan.Text = ""
        txtMemo.Text = ""
        txtTax99.Text = ""
        txtTax98.Text = ""
        txtTax97.Text = ""
        lblTaxKubun.Text = ""
        chkNaibuPrint.Checked = False
        '2012/07 追加 ver 4.4.0.22 ------------------------------------------ START
        CheckBoxNaibu.Checked = False
        '2012/07 追加 ver 4.4.0.22 ------------------------------------------ E N D
    End Sub

    ''' <summary>
    ''' Sets the column headers, the edit label and the initialize button caption from SetUpCount,
    ''' then rebuilds the grid columns from empty.
    ''' </summary>
    Private Sub SetGridCaption()
        Dim YosanName_0 As String
        Dim YosanName_1 As String

        YosanName_0 = ""
        YosanName_1 = ""

        ' The headers name the previous and current budgets. SetUpCount 0 gives strBeforeYosan and
        ' strAfterYosan2, 1 gives strAfterYosan2 and "１" & strNextYosan, and 3 gives "２" and "３",
        ' each followed by strNextYosan; a negative count leaves both empty.
        If SetUpCount < 1 Then
            YosanName_0 = strBeforeYosan
            YosanName_1 = strAfterYosan2
        ElseIf SetUpCount = 1 Then
            YosanName_0 = strAfterYosan2
            YosanName_1 = VB.StrConv(VB6.Format(SetUpCount), vbWide) & strNextYosan
        ElseIf SetUpCount > 1 Then
            YosanName_0 = VB.StrConv(VB6.Format(SetUpCount - 1), vbWide) & strNextYosan
            YosanName_1 = VB.StrConv(VB6.Format(SetUpCount), vbWide) & strNextYosan
        End If

        If optEditZenYosan.Checked = True Then
            lblZenYosan.Text = strBeforeYosan
        Else
            If SetUpCount < 1 Then
                lblZenYosan.Text = strAfterYosan2
            ElseIf SetUpCount >= 1 Then
                ' Here the count is formatted without StrConv, so it shows half-width digits,
                ' unlike the headers.
                lblZenYosan.Text = VB6.Format(SetUpCount) & strNextYosan
            End If
        End If

        Dim MaxCount As Integer
        MaxCount = GetMaxCount() - 1

        '初期化ボタン
        If optEditZenYosan.Checked = True Then
            comInitialize.Text = "初期化"
        Else
            If SetUpCount < 1 Then
                comInitialize.Text = "初期化"
            ElseIf SetUpCount >= 1 And SetUpCount < MaxCount Then
                comInitialize.Text = "初期化"
            Else
                comInitialize.Text = "削" & ChrW(12288) & "除"
            End If
        End If

        ' The header names are kept in CopyYosanName_0 and CopyYosanName_1 for the confirmation
        ' messages in comInitialize_Click.
        CopyYosanName_0 = YosanName_0
        CopyYosanName_1 = YosanName_1

        grdYosan.SuspendLayout()

        Try

            ''初期データグリッドの設定

            'グリッドを初期化
            grdYosan.Rows.Clear()

            With grdYosan
                ' Clearing the rows and setting ColumnCount to the number of enumGrid members lets
                ' each enumGrid value serve directly as a column index.
                .ColumnCount = [Enum].GetValues(GetType(enumGrid)).Length

                .Columns(enumGrid.KamokuName).Name = "KamokuName"
                .Columns(enumGrid.KamokuName).HeaderText = "科  目  名"
                .Columns(enumGrid.KamokuName).Width = 236
                .Columns(enumGrid.KamokuName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(enumGrid.KamokuName).HeaderCell.Style.ForeColor = Color.DarkBlue
                'デフォルトフォントではグリッド見出し欄を半角９文字で表示できない（科  目  名)
                .Columns(enumGrid.KamokuName).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.KoteiCode).Name = "KoteiCode"
                .Columns(enumGrid.KoteiCode).HeaderText = "固定コード"
                ' The least width (MinimumWidth 5): .NET raises a smaller Width to it, Mono throws.
                .Columns(enumGrid.KoteiCode).Width = 5
                'デフォルトフォントではグリッド見出し欄を半角６文字で表示できない（固定コード)
                .Columns(enumGrid.KoteiCode).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.KamokuCode).Name = "KamokuCode"
                .Columns(enumGrid.KamokuCode).HeaderText = "科目コード"
                .Columns(enumGrid.KamokuCode).Width = 5
                'デフォルトフォントではグリッド見出し欄を半角６文字で表示できない（科目コード)
                .Columns(enumGrid.KamokuCode).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.Col_PARENT).Name = "COL_PARENT"
                .Columns(enumGrid.Col_PARENT).HeaderText = "親レコード"
                .Columns(enumGrid.Col_PARENT).Width = 5
                'デフォルトフォントではグリッド見出し欄を半角６文字で表示できない（親レコード)
                .Columns(enumGrid.Col_PARENT).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.Yosan_0).Name = "Yosan_0"
                .Columns(enumGrid.Yosan_0).HeaderText = YosanName_0
                .Columns(enumGrid.Yosan_0).Width = 110
                .Columns(enumGrid.Yosan_0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(enumGrid.Yosan_0).HeaderCell.Style.ForeColor = Color.DarkBlue
                .Columns(enumGrid.Yosan_0).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.Yosan_1).Name = "Yosan_1"
                .Columns(enumGrid.Yosan_1).HeaderText = YosanName_1
                .Columns(enumGrid.Yosan_1).Width = 110
                .Columns(enumGrid.Yosan_1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(enumGrid.Yosan_1).HeaderCell.Style.ForeColor = Color.DarkBlue
                '2014/1月 修正 ver 5.0.0.0 ------------------------------------------ START
                .Columns(enumGrid.Yosan_1).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                '2014/1月 修正 ver 5.0.0.0 ------------------------------------------ E N D

                '2014/1月 追加 ver 5.0.0.0 ------------------------------------------ START
                .Columns(enumGrid.Sagaku).Name = "Sagaku"
                .Columns(enumGrid.Sagaku).HeaderText = "比 較 増 減"
                .Columns(enumGrid.Sagaku).Width = 110
                .Columns(enumGrid.Sagaku).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(enumGrid.Sagaku).HeaderCell.Style.ForeColor = Color.DarkBlue
                .Columns(enumGrid.Sagaku).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                '2014/1月 追加 ver 5.0.0.0 ------------------------------------------ E N D

                .Columns(enumGrid.Memo).Name = "Memo"
                .Columns(enumGrid.Memo).HeaderText = "摘" & ChrW(&H3000) & ChrW(&H3000) & "要"
                .Columns(enumGrid.Memo).Width = 230
                .Columns(enumGrid.Memo).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(enumGrid.Memo).HeaderCell.Style.ForeColor = Color.DarkBlue
                'デフォルトフォントではグリッド見出し欄を半角９文字で表示できない（摘  　要)
                .Columns(enumGrid.Memo).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.Tax99).Name = "Tax99"
                .Columns(enumGrid.Tax99).HeaderText = "サービス区分間"
                .Columns(enumGrid.Tax99).Width = 110
                .Columns(enumGrid.Tax99).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(enumGrid.Tax99).HeaderCell.Style.ForeColor = Color.DarkBlue
                'デフォルトフォントではグリッド見出し欄を半角８文字で表示できない
                .Columns(enumGrid.Tax99).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.Tax98).Name = "Tax98"
                .Columns(enumGrid.Tax98).HeaderText = "拠点区分間"
                .Columns(enumGrid.Tax98).Width = 110
                .Columns(enumGrid.Tax98).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(enumGrid.Tax98).HeaderCell.Style.ForeColor = Color.DarkBlue
                'デフォルトフォントではグリッド見出し欄を半角８文字で表示できない
                .Columns(enumGrid.Tax98).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.Tax97).Name = "Tax97"
                .Columns(enumGrid.Tax97).HeaderText = "事業区分間"
                .Columns(enumGrid.Tax97).Width = 110
                .Columns(enumGrid.Tax97).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(enumGrid.Tax97).HeaderCell.Style.ForeColor = Color.DarkBlue
                'デフォルトフォントではグリッド見出し欄を半角８文字で表示できない
                .Columns(enumGrid.Tax97).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                '2018/05 追加 start --------------------------------------------------
                .Columns(enumGrid.Col_TaxKubun).Name = "Col_TaxKubun"
                .Columns(enumGrid.Col_TaxKubun).HeaderText = "税区分"
                .Columns(enumGrid.Col_TaxKubun).Width = 5
                .Columns(enumGrid.Col_TaxKubun).Visible = False
                'デフォルトフォントではグリッド見出し欄を半角６文字で表示できない（税区分)
                .Columns(enumGrid.Col_TaxKubun).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                '2018/05 追加 end --------------------------------------------------
                .Columns(enumGrid.Col_Votes).Name = "Col_Votes"
                .Columns(enumGrid.Col_Votes).HeaderText = "月次収支_集計先"
                .Columns(enumGrid.Col_Votes).Width = 5
                .Columns(enumGrid.Col_Votes).Visible = False
                'デフォルトフォントではグリッド見出し欄を半角８文字で表示できない（月次収支_集計先）
                .Columns(enumGrid.Col_Votes).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.Col_ForcePrint).Name = "Col_ForcePrint"
                .Columns(enumGrid.Col_ForcePrint).HeaderText = "強制印刷"
                .Columns(enumGrid.Col_ForcePrint).Width = 5
                .Columns(enumGrid.Col_ForcePrint).Visible = False

                ' MAX_NUMBER is used as a column index, so it must be below the enumGrid member
                ' count set as ColumnCount above.
                .Columns(MAX_NUMBER).Name = "Col_TaxFlag"
                .Columns(MAX_NUMBER).HeaderText = "手動内部取引"
                .Columns(MAX_NUMBER).Width = 5
                .Columns(MAX_NUMBER).Visible = False

                ' The code, parent and other hidden columns still hold per-row values while
                ' staying out of view; the width of 5 is the least a column takes.
                grdYosan.Columns(enumGrid.KoteiCode).Visible = False
                grdYosan.Columns(enumGrid.KamokuCode).Visible = False
                grdYosan.Columns(enumGrid.Col_PARENT).Visible = False
            End With

            grdYosan.ColumnHeadersHeight = 20

            If optEditZenYosan.Checked = True Then
                ' The two positions differ by 110, the width given to each budget column, so the
                ' label sits one budget column further right in supplementary mode.
                lblInputPos.Location = New System.Drawing.Point(261, 0)
            Else
                lblInputPos.Location = New System.Drawing.Point(371, 0)
            End If
        Finally
            grdYosan.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Reports unsaved edits from the Modified flags of the amount box and the three tax boxes; an
    ''' edit to the memo box alone does not count.
    ''' </summary>
    Private Function CheckInput() As Boolean
        Dim ret As Boolean

        ret = False

        If txtYosan.Modified = True Then
            ret = True
        ElseIf txtTax99.Modified = True Then
            ret = True
        ElseIf txtTax98.Modified = True Then
            ret = True
        ElseIf txtTax97.Modified = True Then
            ret = True
        End If

        Return ret
    End Function

    Private Sub frmEnt_Yosan_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim SB As StringBuilder

        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        ' Answering No cancels the close before any database work, so the purge and the recordset
        ' close run only on a close that goes ahead.
        If CheckInput() = True Then
            If MessageBox.Show(Me, "変更中の予算があります。予算登録を終了しますか？", Me.Text, _
            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                Cancel = True
                eventArgs.Cancel = Cancel
                Exit Sub
            End If
        End If

        SB = New StringBuilder

        SB.AppendLine("DELETE")
        SB.AppendLine("FROM")
        SB.AppendLine(" M_予算")
        SB.AppendLine("WHERE")
        ' The purge removes every M_予算 row whose amount and three internal-transaction fields are
        ' all 0, in every business type, because there is no 事業区分 condition. The rows with the two
        ' excluded fixed codes are kept even at zero.
        SB.AppendLine(" 固定コード <> " & CStr(ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA))
        SB.AppendLine(" AND 固定コード <> " & CStr(ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA))
        SB.AppendLine(" AND 予算額 = 0")
        SB.AppendLine(" AND 内部取引_99 = 0")
        SB.AppendLine(" AND 内部取引_98 = 0")
        SB.AppendLine(" AND 内部取引_97 = 0")

        DB.Execute(SB.ToString())

        ' ﾚｺｰﾄﾞｾｯﾄのｸﾛｰｽﾞ
        RS_PubGetTotalCode.Close()
        RS_PubGetTotalCode = Nothing

        ' Cancel still holds the incoming value here, so a close that reaches this point is not
        ' cancelled by this handler.
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub MSFlexGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim MSGrid As Integer

        If optEditZenYosan.Checked = False Then
            MSGrid = enumGrid.Yosan_1
        Else
            MSGrid = enumGrid.Yosan_0
        End If

        ' A click on the grid is handled as a selection change on grdYosan.
        Call MSFlexGrid1_SelectionChanged(grdYosan, New System.EventArgs())
    End Sub

End Class
