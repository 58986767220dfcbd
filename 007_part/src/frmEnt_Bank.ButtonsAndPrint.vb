' Handles the buttons of a payee bank-account maintenance screen: cancel, close, delete, register,
' the two account lookups, stop-transfer and printing. Delete and register write to the M_振込先
' table through DB, then blank or refresh the current grdBank row and redisplay it through
' ViewItem or grdBank_SelectionChanged. The shared flags EditOn, EditMode and Modified, together
' with the text boxes' Modified properties, are reset after each completed action. Key presses on
' the buttons go through KeyDown_Handl, so Escape acts as Cancel and F12 as Register. XLSPrint
' fills an Excel template page by page through NextPage and shows the result in a preview form.
Option Strict Off
Option Explicit On

Imports PPLib
Imports ADODB
Imports AdvanceSoftware.VBReport7
Imports System.Text

Partial Friend Class frmEnt_Bank
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------------
    ' サブルーチン　名　　称：comCancel_Click
    ' 
    ' 動作説明 ： [クリア]ボタンを押されたら入力を始めた状態に戻す。
    '-----------------------------------------------------------------------------------
    Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click
        ' Holds the DialogResult as a number; comparing it with MsgBoxResult.No works because both
        ' enums give No the value 7.
        Dim Ans As Short

        '修正されている場合
        If checkInput() Then
            ' Asks only when checkInput returns True; the second button, No, is the default, so
            ' pressing Enter keeps the edits.
            Ans = MessageBox.Show(Me, "支払先口座の内容は変更されています。" & vbCrLf _
                                          & "変更された内容はキャンセルされます。よろしいですか？", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If Ans = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' The edit flags are reset and Close is re-enabled before the row is reloaded, so the
        ' edits are dropped by redisplaying the stored grid values.
        EditOn = False
        EditMode = True
        comClose.Enabled = True

        ' With no current grid row nothing is reloaded, and the fields keep whatever text they
        ' had.
        If Not grdBank.CurrentRow Is Nothing Then ViewItem(grdBank.CurrentRow.Index)
        
        grdBank.Focus()

        ' Cleared after the reload, so the form starts again from an unmodified state.
        txtUketorinin.Modified = False
        txtKana.Modified = False
        txtAccountNumber.Modified = False
        Modified = False
    End Sub

	''' <summary>
	''' True gives white backgrounds and enables the edit buttons and combos; False greys them and
	''' disables them. The text boxes change colour here but their Enabled state does not.
	''' </summary>
	Private Sub MaskHandl(ByRef Switch As Boolean)

		If Switch Then
			comCancel.Enabled = True
			comEntry.Enabled = True
			comDelete.Enabled = True
			comGinkoKamoku.Enabled = True
            comStop.Enabled = True
            txtUketorinin.BackColor = System.Drawing.SystemColors.Window
            txtKana.BackColor = System.Drawing.SystemColors.Window
            cmbBankName.BackColor = System.Drawing.SystemColors.Window
            cmbPart.Enabled = True
            cmbPart.BackColor = System.Drawing.SystemColors.Window
            cmbType.Enabled = True
            cmbType.BackColor = System.Drawing.SystemColors.Window
            txtAccountNumber.BackColor = System.Drawing.SystemColors.Window
            flmHikiotosi.Enabled = True
            txtGinkoKamoku.BackColor = System.Drawing.SystemColors.Window
		Else
			comCancel.Enabled = False
			comEntry.Enabled = False
			comDelete.Enabled = False
			comGinkoKamoku.Enabled = False
            comStop.Enabled = False
            txtUketorinin.BackColor = System.Drawing.SystemColors.Control
            txtKana.BackColor = System.Drawing.SystemColors.Control
            cmbBankName.BackColor = System.Drawing.SystemColors.Control
            cmbPart.Enabled = False
            cmbPart.BackColor = System.Drawing.SystemColors.Control
            cmbType.Enabled = False
            cmbType.BackColor = System.Drawing.SystemColors.Control
            txtAccountNumber.BackColor = System.Drawing.SystemColors.Control
            flmHikiotosi.Enabled = False
            txtGinkoKamoku.BackColor = System.Drawing.SystemColors.Control
		End If

	End Sub

    Private Sub comCancel_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comCancel.KeyDown
        ' Only the key code is passed on, so Escape on this button runs the Cancel logic and F12
        ' runs Register.
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        KeyDown_Handl(KeyCode)

    End Sub

	'-----------------------------------------------------------------------------------
	' サブルーチン　名　　称：comClose_Click
	' 
	' 動作説明 ： フォームを閉じる
	'-----------------------------------------------------------------------------------
	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		Me.Close()
	End Sub

    Private Sub comClose_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comClose.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        KeyDown_Handl(KeyCode)

    End Sub

	'-----------------------------------------------------------------------------------
    ' サブルーチン　名　　称：comDelete_Click
	' 
	' 動作説明 ： 銀行情報を削除する
	'-----------------------------------------------------------------------------------
	Private Sub comDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comDelete.Click

		' MsgBox returns a MsgBoxResult; it is compared with DialogResult.Yes because both have
		' the value 6. The style adds Critical 16, YesNo 4 and Question 32, giving 52.
		Dim Ans As System.Windows.Forms.DialogResult
		Dim row As Integer

		'データがある場合
		If lblCode.Text = "" Then Exit Sub

		'削除する
		Ans = MsgBox(lblKamokuName.Text & " に関連付けられている振込先を削除します。よろしいですか？", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text)
        If (Ans = DialogResult.Yes) Then

            '***********DBアクセス開始 ****************************************************
            Dim SQL As New StringBuilder

            SQL.AppendLine("DELETE")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_振込先")
            ' The ID is concatenated unquoted, so lblCode must hold a numeric ID, as
            ' comEntry_Click sets it from GetID on insert.
            SQL.AppendLine("WHERE ID = " & lblCode.Text)

            DB.Execute(SQL.ToString())
            '***********DBアクセス終了 ****************************************************

            EditOn = False

            ' The row index is taken before ClearText. grdBank.CurrentRow must exist here, or this
            ' line throws after the DELETE has already run.
            row = grdBank.CurrentRow.Index
            ClearText()
            ClearGridFurikomi(row)

            ' Raising the selection handler by hand refreshes the detail fields for the same, now
            ' blank, row.
            grdBank_SelectionChanged(grdBank, New System.EventArgs())

        End If

        ' Runs whether the user answered Yes or No.
        comClose.Enabled = True

	End Sub

    ''' <summary>
    ''' Blanks columns 2 to 15 but keeps 0 and 1, the account code and name in XLSPrint's layout.
    ''' The unpaid account stays listed with no payee. Layout is suspended and always resumed in
    ''' Finally.
    ''' </summary>
    Private Sub ClearGridFurikomi(ByVal row As Integer)

        grdBank.SuspendLayout()

        Try
            grdBank.Rows(row).Cells(2).Value = ""
            grdBank.Rows(row).Cells(3).Value = ""
            grdBank.Rows(row).Cells(4).Value = ""
            grdBank.Rows(row).Cells(6).Value = ""
            grdBank.Rows(row).Cells(5).Value = ""
            grdBank.Rows(row).Cells(8).Value = ""
            grdBank.Rows(row).Cells(7).Value = ""
            grdBank.Rows(row).Cells(9).Value = ""
            grdBank.Rows(row).Cells(10).Value = ""
            grdBank.Rows(row).Cells(11).Value = ""
            grdBank.Rows(row).Cells(12).Value = ""
            grdBank.Rows(row).Cells(13).Value = ""
            grdBank.Rows(row).Cells(14).Value = ""
            grdBank.Rows(row).Cells(15).Value = ""

            grdBank.Focus()

        Finally
            grdBank.ResumeLayout()
        End Try

    End Sub

    Private Sub comDelete_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comDelete.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        KeyDown_Handl(KeyCode)

    End Sub

	''' <summary>
	''' Returns False only when a bank is selected and the branch is missing or has Data of zero or
	''' less. For example, a bank with branch index -1 leaves Bank_Kbn at -1, so the message shows
	''' and focus moves to the branch combo. With no bank selected the result is True.
	''' </summary>
	Private Function CheckBankInput() As Boolean

        Dim ComboItem As ModuleComboBox.ComboItem
        Dim Bank_Kbn As Integer

        CheckBankInput = True

        '支店のコンボボックスが選択されてない場合はメッセージを表示する
        If cmbBankName.SelectedIndex >= 0 Then

            Bank_Kbn = -1

            If cmbShopName.SelectedIndex >= 0 Then
                ComboItem = cmbShopName.SelectedItem
                Bank_Kbn = ComboItem.Data
            End If

            If Bank_Kbn <= 0 Then
                MessageBox.Show(Me, "振込先の支店を選択してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                cmbShopName.Focus()
                CheckBankInput = False
            End If

        End If
	End Function

	'-----------------------------------------------------------------------------------
	' サブルーチン　名　　称：comEntry_Click
	' 
	' 動作説明 ： 銀行情報を記録する
	'-----------------------------------------------------------------------------------
	Private Sub comEntry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comEntry.Click

		Dim Bank_Code As Integer
		Dim Ans As System.Windows.Forms.DialogResult
		Dim JogaiFlg As Boolean
		Dim ScrollBarValue As Integer
		Dim CurrentCellRowIndex As Integer
		Dim rs As Recordset

		' Cleared only when a new M_振込先 record is added.
		JogaiFlg = True '除外フラグ

		'画面表示を録るエラー対応
		If txtGinkoKamoku.Text.Trim = "" Then
			' First prompt for an empty bank-account entry; when the text is empty, the
			' stop-transfer prompt below follows it.
			Ans = MessageBox.Show(Me, "支払先口座を登録しますか？", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

			If (Ans = MsgBoxResult.No) Then
				Exit Sub
			End If
		End If

		' The scroll position and current row are saved before any database work. The scroll
		' position is put back at the end even when nothing was saved. CurrentCell must not be
		' Nothing.
		ScrollBarValue = grdBank.FirstDisplayedScrollingRowIndex
		CurrentCellRowIndex = grdBank.CurrentCell.RowIndex
		'** 2.4.0 移行バグ修正            ***

		Ans = 9999
		' If the user answers Yes, Ans becomes 6 and the record is stored as a stop-transfer.
		' Otherwise Ans stays 9999 and the Else branches run. Text of spaces only passes this
		' untrimmed test, so it triggers the first prompt but not this one, and then follows the
		' Bank_Code = 0 path.
		If txtGinkoKamoku.Text.ToString = "" Then
			Ans = MessageBox.Show(Me, "引落科目が設定されていません。振込中止として登録しますか？", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Ans = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        '未払科目が入力されていない場合は登録させない
        '2005.01.24 未払科目コードは５桁から４桁になった
        If Trim(lblMibaraiKamoku.Text) <> "" AndAlso CheckBankInput() Then

            '***********DBアクセス開始 ****************************************************
            Dim SQL As New StringBuilder

            ' Finds the one record for this unpaid-account code and business type; it is updated
            ' if present, otherwise added.
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_振込先")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  未払科目コード = " & KamokuToKotei(Trim(lblMibaraiKamoku.Text), BusinessType))
            SQL.AppendLine("  AND 事業区分 = " & BusinessType)

            rs = New Recordset
            ' A dynamic cursor with pessimistic locking makes the recordset updatable, so field
            ' assignments are written back by Update.
            rs.Open(SQL.ToString(), DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            Try
                If rs.EOF Then
                    rs.AddNew()
                    ' The new ID is copied to lblCode so that a later Delete targets this record.
                    rs.Fields("ID").Value = GetID("M_振込先", "ID")
                    lblCode.Text = CStr(rs.Fields("ID").Value)
                    JogaiFlg = False '運更レコードを作成する時、除外フラグがＯＮになっている。
                End If
                rs.Fields("事業区分").Value = BusinessType
                rs.Fields("未払科目コード").Value = KamokuToKotei(lblMibaraiKamoku.Text, BusinessType)
                ' Empty text is stored as DBNull. The bank code is trimmed, but the branch number
                ' is stored untrimmed.
                rs.Fields("銀行コード").Value = IIf(Trim(lblBankID.Text) = "", DBNull.Value, Trim(lblBankID.Text))
                rs.Fields("支店コード").Value = IIf(Trim(lblOfficeNum.Text) = "", DBNull.Value, lblOfficeNum.Text)
                ' On stop-transfer, type and division are stored as Null; otherwise they take the
                ' ItemData of the selected combo entries.
                If Ans = MsgBoxResult.Yes Then
                    rs.Fields("種別").Value = DBNull.Value
                    rs.Fields("区分").Value = DBNull.Value
                Else
                    rs.Fields("種別").Value = Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemData(cmbType, cmbType.SelectedIndex)
                    rs.Fields("区分").Value = Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemData(cmbPart, cmbPart.SelectedIndex)
                End If
                rs.Fields("口座番号").Value = IIf(txtAccountNumber.Text = "", DBNull.Value, txtAccountNumber.Text)
                rs.Fields("受取人").Value = IIf(Trim(txtUketorinin.Text) = "", DBNull.Value, Trim(txtUketorinin.Text))
                rs.Fields("フリガナ").Value = IIf(Trim(txtKana.Text) = "", DBNull.Value, Trim(txtKana.Text))
                If Ans = MsgBoxResult.Yes Then
                    rs.Fields("銀行科目コード").Value = DBNull.Value
                    lblGinkoName.Text = "振込中止"
                Else
                    ' Bank_Code is 0 when the text is empty after trimming. In that case the label
                    ' is cleared and 銀行科目コード is not assigned, so an existing record keeps its
                    ' previous value.
                    Bank_Code = IIf(Trim(txtGinkoKamoku.Text) = "", 0, KamokuToKotei(Trim(txtGinkoKamoku.Text), BusinessType))

                    If Bank_Code = 0 Then
                        lblGinkoName.Text = ""
                    Else
                        rs.Fields("銀行科目コード").Value = IIf(Trim(txtGinkoKamoku.Text) = "", 0, KamokuToKotei(Trim(txtGinkoKamoku.Text), BusinessType))
                    End If
                End If

                ' Writes the row. Finally closes the recordset even when Update throws.
                rs.Update()

            Finally
                rs.Close()
            End Try
            '***********DBアクセス終了 ****************************************************

            If ((Trim(lblBankID.Text) <> "") And (Trim(txtAccountNumber.Text) <> "")) Then

                '***********DBアクセス開始 ****************************************************
                SQL = New StringBuilder

                ' Runs only when both a bank ID and an account number are present. It selects
                ' every record with the same bank code and account number, quotes doubled, and
                ' writes the current recipient and kana into each, so all unpaid accounts paying
                ' into one bank account share one name.
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  銀行コード,")
                SQL.AppendLine("  口座番号,")
                SQL.AppendLine("  受取人,")
                SQL.AppendLine("  フリガナ")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_振込先")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  銀行コード = " & Trim(lblBankID.Text))
                SQL.AppendLine("  AND 口座番号 = '" & Trim(txtAccountNumber.Text).Replace("'", "''") & "'")

                rs = New Recordset
                rs.Open(SQL.ToString(), DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                Try
                    ' With no match the loop is skipped; otherwise each row is updated before
                    ' moving on.
                    If rs.EOF = False Then
                        Do
                            rs.Fields("受取人").Value = IIf(Trim(txtUketorinin.Text) = "", DBNull.Value, Trim(txtUketorinin.Text))
                            rs.Fields("フリガナ").Value = IIf(Trim(txtKana.Text) = "", DBNull.Value, Trim(txtKana.Text))

                            rs.Update()
                            rs.MoveNext()
                        Loop Until rs.EOF
                    End If
                Finally
                    rs.Close()
                End Try
                '***********DBアクセス終了 ****************************************************
            End If

            ' After saving, the grid row at the saved index is rebuilt by SetGridFurikomi and then
            ' redisplayed through ViewItem.
            EditOn = False
            EditMode = True
            SetGridFurikomi(CurrentCellRowIndex)

            comClose.Enabled = True

            ViewItem(grdBank.CurrentRow.Index)

            ' Modified flags are cleared last, so the reload does not leave the form marked as
            ' edited.
            txtUketorinin.Modified = False
            txtKana.Modified = False
            txtAccountNumber.Modified = False
            Modified = False
        End If

        '2.4.0 移行バグ修正            ***
        grdBank.FirstDisplayedScrollingRowIndex = ScrollBarValue

    End Sub

    Private Sub comEntry_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comEntry.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        KeyDown_Handl(KeyCode)

    End Sub

    Private Sub comGinkoKamoku_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comGinkoKamoku.Click
        ' The dialog is modal, so focus moves to the bank-account box only after it closes.
        frmEnt_BankSub3.ShowDialog(Me)
        Dim i As Integer = 1
        txtGinkoKamoku.Focus()

    End Sub

    Private Sub comMibaraiKamoku_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comMibaraiKamoku.Click

        ' The target labels and SearchMode are set through shared variables before the search form
        ' is shown. The form's default instance is disposed afterwards, so the next click creates
        ' a new one.
        SendControl1 = lblMibaraiKamoku
        SendControl2 = lblKamokuName '科目名も取得する

        SearchMode = 0

        Call frmIpt_Kamoku_Search2.MeShow(Me, 0, frmIpt_Kamoku_Search2.enumOpenMode.NON)
        frmIpt_Kamoku_Search2.Dispose()

        txtUketorinin.Focus()

    End Sub

    ''' <summary>
    ''' Starts a page from the template sheet 支払先口座 and fills the header placeholders. The footer
    ''' uses Excel codes: &amp;P / &amp;N gives page number over total in the centre, and &amp;D
    ''' gives the date on the right. It returns ErrorNo.NONE on success.
    ''' </summary>
    Private Function NextPage(ByVal Page As Integer) As AdvanceSoftware.VBReport7.ErrorNo

        Dim Wariate As String = ""

        XlsReport.Page.Start("支払先口座", "1")

        XlsReport.Cell("**タイトル").Value = "支払先口座"
        XlsReport.Cell("**施設名").Value = GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = GetKeiriName()

        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        NextPage = XlsReport.ErrorNo

    End Function

    Public Sub XLSPrint(ByVal grd As DataGridView, ByRef Mode As Integer)
        '----------------------------------------------------
        'Xls/CSVファイルを作成する
        'サブフォームから呼ばれる
        'Mode = 0 ユーザー名  with フリガナ
        'Mode = 1 ユーザー名  without フリガナ
        '----------------------------------------------------

        Dim i As Integer
        ' Page counts sheets and Line is the row offset within the current page, starting at 0.
        Dim Page As Integer = 1
        Dim Line As Integer = 0

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        lblNowCalcu.Visible = True
        ProgressBar1.Visible = True

        If Mode = 1 Then
            lblNowCalcu.Text = " 未払　支払先口座一覧（受取人名漢字） 印刷中．．．"
        Else
            lblNowCalcu.Text = " 未払　支払先口座一覧（受取人名フリガナ） 印刷中．．．"
        End If

        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ProgressBar1.Minimum = 0
        ' The maximum comes from grdBank while the loop walks grd; the bar is forced to its
        ' maximum after the loop.
        ProgressBar1.Maximum = grdBank.RowCount()
        ProgressBar1.Value = 0

        XlsReport = New Xls.XlsReport
        XlsReport.FileName = My.Application.Info.DirectoryPath() & "\\P_XLT\未払.XLT"
        _viewerControl = New PPLib.frmPreview

        _viewerControl.WindowState = System.Windows.Forms.FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()

        If Mode = 1 Then
            _viewerControl.DocumentTitle = "未払　支払先口座一覧（受取人名漢字）"
        Else
            _viewerControl.DocumentTitle = "未払　支払先口座一覧（受取人名フリガナ）"
        End If

        ' The report must be started and set to file output before the first page; if the first
        ' page fails, the report is ended, the preview disposed and the progress display hidden.
        XlsReport.Report.Start()
        XlsReport.Report.File()

        If NextPage(Page) <> AdvanceSoftware.VBReport7.ErrorNo.NONE Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            XlsReport.Report.End()
            _viewerControl.Dispose()
            lblNowCalcu.Visible = False
            ProgressBar1.Visible = False
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If

        Dim j As Integer
        j = 0

        With grd
            '明細データの作成

            For Each gr As DataGridViewRow In grd.Rows
                Try

                    If Line > 56 - 22 Then
                        Page = Page + 1
                        Line = 0
                       
                        XlsReport.Page.End()
                        If NextPage(Page) <> AdvanceSoftware.VBReport7.ErrorNo.NONE Then
                            MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                            Exit Sub
                        End If
                    End If

                    ' Each value goes Line rows below its placeholder cell. The account code is
                    ' left-padded to four characters, so 12 becomes two spaces then 12.
                    XlsReport.Cell("**科目コード", 0, Line).Value = gr.Cells(0).Value.ToString.PadLeft(4)
                    XlsReport.Cell("**未払科目", 0, Line).Value = gr.Cells(1).Value.ToString
                    If Mode = 1 Then
                        XlsReport.Cell("**受取人", 0, Line).Value = gr.Cells(2).Value.ToString '漢字
                    Else
                        XlsReport.Cell("**受取人", 0, Line).Value = gr.Cells(3).Value.ToString 'カナ
                    End If
                    XlsReport.Cell("**銀行ID", 0, Line).Value = gr.Cells(4).Value.ToString
                    ' Numeric bank and branch numbers are zero-padded: 5 becomes 0005 and 7
                    ' becomes 007. Non-numeric values print as they are.
                    XlsReport.Cell("**銀行番号", 0, Line).Value = If(IsNumeric(gr.Cells(5).Value), CInt(gr.Cells(5).Value).ToString("0000"), gr.Cells(5).Value.ToString)
                    XlsReport.Cell("**銀行名", 0, Line).Value = gr.Cells(6).Value.ToString
                    XlsReport.Cell("**支店番号", 0, Line).Value = If(IsNumeric(gr.Cells(7).Value), CInt(gr.Cells(7).Value).ToString("000"), gr.Cells(7).Value.ToString)
                    XlsReport.Cell("**支店名", 0, Line).Value = gr.Cells(8).Value.ToString
                    ' Column 12 prints under 振込 and column 10 under 種別; columns 9, 11 and 14 are
                    ' not printed.
                    XlsReport.Cell("**振込", 0, Line).Value = gr.Cells(12).Value.ToString
                    XlsReport.Cell("**種別", 0, Line).Value = gr.Cells(10).Value.ToString
                    ' A numeric account number is padded to seven digits, so 12345 becomes
                    ' 0012345; a non-numeric one prints blank.
                    XlsReport.Cell("**口座番号", 0, Line).Value = If(IsNumeric(gr.Cells(13).Value), CInt(gr.Cells(13).Value).ToString("0000000"), "")
                    XlsReport.Cell("**引落先科目", 0, Line).Value = gr.Cells(15).Value.ToString

                    'プログレスバーに進捗状況を表示する
                    If j < grd.RowCount Then
                        Line = Line + 1
                        ProgressBar1.Value += 1
                    End If

                Catch ex As Exception
                    ' A row whose cell Value is Nothing throws in ToString and is skipped; Line
                    ' does not advance, so the next row is written on the same line.
                    Console.Write(ex.Message)
                End Try
            Next
        End With

        ' The last page is closed and the report ended before the page count and document are
        ' handed to the preview.
        ProgressBar1.Value = ProgressBar1.Maximum

        XlsReport.Page.End()
        XlsReport.Report.End()

        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        ' The preview is modal, so the progress display is hidden only after it closes.
        _viewerControl.ShowDialog(Me)

        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    '-----------------------------------------------------------------------------------
    ' サブルーチン　名　　称：comPrint_Click
    ' 
    ' 動作説明 ： [帳票の印刷]ボタンを押されたら帳票表を表示する
    '-----------------------------------------------------------------------------------
    Private Sub comPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrint.Click

        ' Shown modally and then disposed, so each click gets a fresh default instance of the
        ' print-options form.
        frmEnt_BankSub2.ShowDialog(Me)
        frmEnt_BankSub2.Dispose()

        System.Windows.Forms.Application.DoEvents()


    End Sub

    Private Sub comStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comStop.Click
        ' Empty bank-account text makes the next Register ask whether to store the record as a
        ' stop-transfer.
        txtGinkoKamoku.Text = ""
        lblGinkoName.Text = ""
    End Sub

    Private Sub KeyDown_Handl(ByRef KeyCode As Integer)

        ' Up and Down are matched but do nothing; Escape runs Cancel and F12 runs Register, with
        ' the buttons passed as senders.
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Up
            Case System.Windows.Forms.Keys.Down
            Case System.Windows.Forms.Keys.Escape
                comCancel_Click(comCancel, New System.EventArgs())
            Case System.Windows.Forms.Keys.F12
                comEntry_Click(comEntry, New System.EventArgs())
        End Select

        KeyCode = 0

    End Sub
End Class
