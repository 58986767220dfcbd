' Sets up this form and supplies the helpers its Excel output uses. On load it fills the caption
' and title, restores the output mode from the registry, fills the two month combos and embeds one
' frmIpt_MotochouKamoku child form per gridKamoku slot in PanelGridKamoku. It then checks a page
' button and a print-select button, so their CheckedChanged handlers build the first display. The
' print-select handler marks rows of four child grids with print icons by each row's
' COL_KAMOKU_TYPE, and the page handlers show one child grid at a time through the shared
' PageIndex. The WriteLine*, MergeCells* and SoukanjyouMonthPrint routines draw borders, merge
' cells and write amounts on XlsReport, keyed to a line number that sits 6 rows below on the
' sheet.
Imports AdvanceSoftware.VBReport7
Imports VB = Microsoft.VisualBasic
Imports VA = Microsoft.VisualBasic.Compatibility
Imports System.Runtime.InteropServices.Marshal

Partial Friend Class frmIpt_Motocyou
    Inherits System.Windows.Forms.Form

    '科目テーブル登録フォーム (科目種別毎)

    '印刷選択テーブル

    '科目テーブル登録フォーム (科目種別毎に当フォームに組み入れ)
    Private Sub frmIpt_Motocyou_0_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Fetched once and reused for both the window caption and lblTitle below.
        KeiriKubunName = GetKeiriName()

        Me.Text = Me.Text & " - " & KeiriKubunName


        ' Any exception while converting the icons is swallowed, leaving imgExcel and imgPrint as
        ' they were; chkExcel_CheckedChanged later builds the button image from them.
        Try
        imgExcel = My.Resources.icoEXCEL.ToBitmap
        imgPrint = My.Resources.icoPRN.ToBitmap
        Catch ex As Exception

        End Try

        ' Must run before optPrintSelect is used, both by the check near the end of this method
        ' and by optPrintSelect_CheckedChanged, which loops over it.
        Call ArrayOptPrintSelect()

        ProgressBar1.Visible = False

        '印刷停止ボタン
        comCancel.Enabled = False
        ' Cleared together with disabling comCancel, so a fresh form starts with no pending stop
        ' request.
        PrintCancel = False


        lblTitle.Text = " ｻｰﾋﾞｽ区分：【 " & KeiriKubunName & " 】"
        'ｻｰﾋﾞｽ区分【 サービス区分 】

        '出力方法（PRN, XLS）の設定を行う
        Select Case CInt(GetSetting(ExeName, "FORM_COMDITION_1", "OPT_OUT_VAL", "0"))
            ' OPT_OUT_VAL defaults to "0" when no setting exists; a stored value other than 0 or 1
            ' checks neither option, and a non-numeric one makes CInt throw.
            Case 0 : optPrintMode_0.Checked = True
            Case 1 : optPrintMode_1.Checked = True
        End Select


        '月選択コンボ設定

        'コンボ属性の設定
        'コンボボックスのスタイル設定
        cmbFromMonth.TabStop = False
        ' DropDownList limits the choice to the listed months, and OwnerDrawFixed makes the combo
        ' raise DrawItem for each item instead of painting the text itself.
        cmbFromMonth.DropDownStyle = ComboBoxStyle.DropDownList
        cmbFromMonth.DrawMode = DrawMode.OwnerDrawFixed
        'クラス化したコードの呼び出し
        Call ClassComboMonth.SetFastCmbMonth(cmbFromMonth)
        'コンボが1件以上存在したならばリストの行番号1項目を表示
        If cmbFromMonth.Items.Count > 0 Then
            ' Making the visible count equal to the item count shows the whole month list without
            ' a scroll bar; the first entry becomes the default.
            cmbFromMonth.MaxDropDownItems = cmbFromMonth.Items.Count    'ドロップダウンリストの表示数を確定。
            cmbFromMonth.SelectedIndex = 0
        End If

        ' Same setup as cmbFromMonth, except the list is filled by SetCmbMonth.
        cmbToMonth.TabStop = False
        cmbToMonth.DropDownStyle = ComboBoxStyle.DropDownList
        cmbToMonth.DrawMode = DrawMode.OwnerDrawFixed
        'クラス化したコードの呼び出し
        Call ClassComboMonth.SetCmbMonth(cmbToMonth)
        'コンボが1件以上存在したならばリストの行番号1項目を表示
        If cmbToMonth.Items.Count > 0 Then
            cmbToMonth.MaxDropDownItems = cmbToMonth.Items.Count    'ドロップダウンリストの表示数を確定。
            cmbToMonth.SelectedIndex = 0
        End If



        ' Every slot gets its own child form, built with its index and the shared ProgressBar1.
        For i As Integer = 0 To gridKamoku.Length - 1
            gridKamoku(i) = New frmIpt_MotochouKamoku(i, ProgressBar1)

            With gridKamoku(i)
                ' TopLevel must be False before Parent is set; WinForms refuses to put a top-level
                ' form inside a control.
                .TopLevel = False                         '子フォーム化
                .Location = New Point(0, 0)          '表示座標
                ' Maximized makes each child fill PanelGridKamoku, so the page handlers only need
                ' to show or hide it.
                .WindowState = FormWindowState.Maximized '子フォームの表示形態
                .Parent = PanelGridKamoku            '子フォームの親Control
            End With
        Next

        ' From here on the child grids exist, so checking optKamokuTaisyaku and optPrintSelect(4)
        ' just below fires their CheckedChanged handlers, which show gridKamoku(GRD_BS) and apply
        ' the print selection carried by that button's Tag.
        lblMsg.Text = ""

        '************ 縦/関　自動切り替えコントロール
        optKamokuTaisyaku.Checked = True

        '************ 縦/関　自動切り替えコントロール
        optPrintSelect(4).PrintSelectButton.Checked = True

        ' These hold the previous spinner values used by the wrap-around logic in
        ' txtFromMonth_ValueChanged and txtToMonth_ValueChanged.
        TempFromMonth = 0
        TempToMonth = 0


    End Sub

    ''' <summary>
    ''' Cancel is written back exactly as read, so this handler does not stop the form from closing.
    ''' </summary>
    Private Sub frmIpt_Motocyou_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        '終了ボタン
        eventArgs.Cancel = Cancel
    End Sub

    'オペレーション処理

    '************** 印刷ＯＰ
    Private Sub ClearPrintFlag(ByVal frm As frmIpt_MotochouKamoku)


        With frm.gridKamoku
            ' Painting is suspended while every row's icon is reset to IconNone, and the Finally
            ' turns it back on and refreshes even if SetPrintIcon throws, so the grid is never
            ' left frozen.
            Call SetRedraw(.Handle, 0)
            Try
                For Each Row As DataGridViewRow In .Rows
                    frm.SetPrintIcon(Row, frmIpt_MotochouKamoku.enumPrintIcon.IconNone)
                Next
            Finally
                Call SetRedraw(.Handle, 1)
                .Refresh()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' One handler serves all five print-select buttons; both the button losing its check and the
    ''' one gaining it raise the event, and only the checked one does any work.
    ''' </summary>
    Private Sub optPrintSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles optPrintSelect_4.CheckedChanged, optPrintSelect_3.CheckedChanged, optPrintSelect_2.CheckedChanged, optPrintSelect_1.CheckedChanged, optPrintSelect_0.CheckedChanged
        Dim Index As Integer
        Dim rc As RadioButton = CType(sender, RadioButton)
        Static k As Integer = -1

        If rc.Checked Then
            ' Tag is converted implicitly, so each button's Tag must hold a number that is both a
            ' valid optPrintSelect index and an enumPrintSelect value.
            Index = rc.Tag

            Cursor.Current = Cursors.WaitCursor

            ' Every label is disabled and every button repainted in the normal colour first, so
            ' only the selected pair ends up enabled and blue.
            Try
                'ラベル制御
                For i As Integer = 0 To optPrintSelect.Length - 1
                    optPrintSelect(i).PrintSelectLabel.Enabled = False
                    optPrintSelect(i).PrintSelectButton.BackColor = SystemColors.Control
                Next
                optPrintSelect(Index).PrintSelectLabel.Enabled = True
                optPrintSelect(Index).PrintSelectButton.BackColor = Color.MediumBlue

                'グリッド制御
                For i As Integer = 0 To 3
                    ' The count of four child grids is fixed here and in every loop below,
                    ' independent of gridKamoku.Length.
                    gridKamoku(i).PrintSelect = Index
                Next

                'ボタン制御
                comOutput.Enabled = (Index = enumPrintSelect.HaniSelect)
                ' These, with comOutput just above, are usable only in HaniSelect, where the user
                ' marks rows by hand.
                comUnOutput.Enabled = (Index = enumPrintSelect.HaniSelect)
                comSelectCancel.Enabled = (Index = enumPrintSelect.HaniSelect)

                lblOutput.Enabled = (Index = enumPrintSelect.HaniSelect)
                lblUnOutput.Enabled = (Index = enumPrintSelect.HaniSelect)
                lblSelectCancel.Enabled = (Index = enumPrintSelect.HaniSelect)

                ' In the three type-driven modes, grids 0 to 2 are marked from COL_KAMOKU_TYPE and
                ' grid 3 is always cleared; a row whose type is empty or non-numeric is skipped
                ' and keeps its earlier icon.
                Select Case Index
                    ' AllSelect prints every row except type "0"; a row of type "1" or "2" gets
                    ' IconPrint.
                    Case enumPrintSelect.AllSelect
                        For i As Integer = 0 To 3
                            Call SetRedraw(gridKamoku(i).gridKamoku.Handle, 0)
                            Try
                                For j As Integer = 0 To gridKamoku(i).gridKamoku.Rows.Count - 1
                                    With gridKamoku(i).gridKamoku.Rows(j)
                                        If i < 3 Then
                                            If IsNumeric(.Cells(frmIpt_MotochouKamoku.enumGrid.COL_KAMOKU_TYPE).Value) Then
                                                If .Cells(frmIpt_MotochouKamoku.enumGrid.COL_KAMOKU_TYPE).Value.ToString = "0" Then
                                                    gridKamoku(i).SetPrintIcon(gridKamoku(i).gridKamoku.Rows(j), frmIpt_MotochouKamoku.enumPrintIcon.IconNone)
                                                Else
                                                    gridKamoku(i).SetPrintIcon(gridKamoku(i).gridKamoku.Rows(j), frmIpt_MotochouKamoku.enumPrintIcon.IconPrint)
                                                End If
                                            End If
                                        Else
                                            gridKamoku(i).SetPrintIcon(gridKamoku(i).gridKamoku.Rows(j), frmIpt_MotochouKamoku.enumPrintIcon.IconNone) '不明
                                        End If
                                    End With
                                Next
                            Finally
                                Call SetRedraw(gridKamoku(i).gridKamoku.Handle, 1)
                                gridKamoku(i).gridKamoku.Refresh()
                            End Try
                        Next
                    ' Only type "1" prints; a type "2" row that AllSelect marked is cleared here.
                    Case enumPrintSelect.SouKanjoSelect
                        For i As Integer = 0 To 3
                            Call SetRedraw(gridKamoku(i).gridKamoku.Handle, 0)
                            Try
                                For j As Integer = 0 To gridKamoku(i).gridKamoku.Rows.Count - 1
                                    With gridKamoku(i).gridKamoku.Rows(j)
                                        If i < 3 Then
                                            If IsNumeric(.Cells(frmIpt_MotochouKamoku.enumGrid.COL_KAMOKU_TYPE).Value) Then
                                                If .Cells(frmIpt_MotochouKamoku.enumGrid.COL_KAMOKU_TYPE).Value.ToString = "0" Then
                                                    gridKamoku(i).SetPrintIcon(gridKamoku(i).gridKamoku.Rows(j), frmIpt_MotochouKamoku.enumPrintIcon.IconNone)
                                                ElseIf .Cells(frmIpt_MotochouKamoku.enumGrid.COL_KAMOKU_TYPE).Value.ToString = "1" Then
                                                    gridKamoku(i).SetPrintIcon(gridKamoku(i).gridKamoku.Rows(j), frmIpt_MotochouKamoku.enumPrintIcon.IconPrint)
                                                Else
                                                    gridKamoku(i).SetPrintIcon(gridKamoku(i).gridKamoku.Rows(j), frmIpt_MotochouKamoku.enumPrintIcon.IconNone)
                                                End If
                                            End If
                                        Else
                                            gridKamoku(i).SetPrintIcon(gridKamoku(i).gridKamoku.Rows(j), frmIpt_MotochouKamoku.enumPrintIcon.IconNone) '不明
                                        End If
                                    End With
                                Next
                            Finally
                                Call SetRedraw(gridKamoku(i).gridKamoku.Handle, 1)
                                gridKamoku(i).gridKamoku.Refresh()
                            End Try
                        Next
                    ' The reverse of SouKanjoSelect: types "0" and "1" are cleared and every other
                    ' numeric type prints, so type "2" gets IconPrint and type "1" gets IconNone.
                    Case enumPrintSelect.HojoKanjoSelect
                        For i As Integer = 0 To 3
                            Call SetRedraw(gridKamoku(i).gridKamoku.Handle, 0)
                            Try
                                For j As Integer = 0 To gridKamoku(i).gridKamoku.Rows.Count - 1
                                    With gridKamoku(i).gridKamoku.Rows(j)
                                        If i < 3 Then
                                            If IsNumeric(.Cells(frmIpt_MotochouKamoku.enumGrid.COL_KAMOKU_TYPE).Value) Then
                                                If .Cells(frmIpt_MotochouKamoku.enumGrid.COL_KAMOKU_TYPE).Value.ToString = "0" Then
                                                    gridKamoku(i).SetPrintIcon(gridKamoku(i).gridKamoku.Rows(j), frmIpt_MotochouKamoku.enumPrintIcon.IconNone)
                                                ElseIf .Cells(frmIpt_MotochouKamoku.enumGrid.COL_KAMOKU_TYPE).Value.ToString = "1" Then
                                                    gridKamoku(i).SetPrintIcon(gridKamoku(i).gridKamoku.Rows(j), frmIpt_MotochouKamoku.enumPrintIcon.IconNone)
                                                Else
                                                    gridKamoku(i).SetPrintIcon(gridKamoku(i).gridKamoku.Rows(j), frmIpt_MotochouKamoku.enumPrintIcon.IconPrint)
                                                End If
                                            End If
                                        Else
                                            gridKamoku(i).SetPrintIcon(gridKamoku(i).gridKamoku.Rows(j), frmIpt_MotochouKamoku.enumPrintIcon.IconNone) '不明
                                        End If
                                    End With
                                Next
                            Finally
                                Call SetRedraw(gridKamoku(i).gridKamoku.Handle, 1)
                                gridKamoku(i).gridKamoku.Refresh()
                            End Try
                        Next
                    ' HaniSelect and KamokuSelect both start with no rows marked in any of the
                    ' four grids.
                    Case enumPrintSelect.HaniSelect
                        For i As Integer = 0 To 3
                            Call ClearPrintFlag(gridKamoku(i))
                        Next
                    Case enumPrintSelect.KamokuSelect
                        For i As Integer = 0 To 3
                            Call ClearPrintFlag(gridKamoku(i))
                        Next
                End Select

            Finally
                ' Runs even if a grid update throws, so the wait cursor never stays on.
                Cursor.Current = Cursors.Default
                PanelGridKamoku.Refresh()
            End Try
            ' The static k keeps the last applied index across calls.
            k = Index
        End If
    End Sub

    ''' <summary>
    ''' Each page handler shows its grid when checked and hides the grid named by PageIndex when
    ''' unchecked, so PageIndex must still hold the outgoing page when the unchecked event runs.
    ''' </summary>
    Private Sub optKamokuTaisyaku_CheckedChanged(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles optKamokuTaisyaku.CheckedChanged
        Dim rc As RadioButton = CType(Sender, RadioButton)

        ' SuspendLayout is paired with ResumeLayout in the Finally, so layout resumes even if Show
        ' or Hide throws.
        SuspendLayout()
        Try
            If rc.Checked = True Then
                rc.BackColor = Color.DarkGreen
                rc.ForeColor = Color.White
                PageIndex = enumGridKamokuType.GRD_BS
                gridKamoku(PageIndex).Show()
            Else
                rc.BackColor = SystemColors.Control
                rc.ForeColor = SystemColors.ControlText
                gridKamoku(PageIndex).Hide()
            End If
        Finally
            ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Same as optKamokuTaisyaku_CheckedChanged, for the GRD_CS page.
    ''' </summary>
    Private Sub optKamokuShikin_CheckedChanged(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles optKamokuShikin.CheckedChanged
        Dim rc As RadioButton = CType(Sender, RadioButton)
        SuspendLayout()
        Try
            If rc.Checked = True Then
                rc.BackColor = Color.DarkGreen
                rc.ForeColor = Color.White
                PageIndex = enumGridKamokuType.GRD_CS
                gridKamoku(PageIndex).Show()
            Else
                rc.BackColor = SystemColors.Control
                rc.ForeColor = SystemColors.ControlText
                gridKamoku(PageIndex).Hide()
            End If
        Finally
            ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Same as optKamokuTaisyaku_CheckedChanged, for the GRD_PL page.
    ''' </summary>
    Private Sub optKamokuJigyou_CheckedChanged(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles optKamokuJigyou.CheckedChanged
        Dim rc As RadioButton = CType(Sender, RadioButton)

        SuspendLayout()
        Try
            If rc.Checked = True Then
                rc.BackColor = Color.DarkGreen
                rc.ForeColor = Color.White
                PageIndex = enumGridKamokuType.GRD_PL
                gridKamoku(PageIndex).Show()
            Else
                rc.BackColor = SystemColors.Control
                rc.ForeColor = SystemColors.ControlText
                gridKamoku(PageIndex).Hide()
            End If
        Finally
            ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Same as the other page handlers for GRD_ETC, but without suspending layout.
    ''' </summary>
    Private Sub optKamokuSonota_CheckedChanged(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles optKamokuSonota.CheckedChanged
        Dim rc As RadioButton = CType(Sender, RadioButton)

        If rc.Checked = True Then
            rc.BackColor = Color.DarkGreen
            rc.ForeColor = Color.White
            PageIndex = enumGridKamokuType.GRD_ETC
            gridKamoku(PageIndex).Show()
        Else
            rc.BackColor = SystemColors.Control
            rc.ForeColor = SystemColors.ControlText
            gridKamoku(PageIndex).Hide()
        End If
    End Sub

    ''' <summary>
    ''' Draws a bottom border across columns A to AO under one report line; Mode 0 gives a hair
    ''' line, any other Mode a thin line.
    ''' </summary>
    Private Sub WriteLineBottom(ByVal Line As Integer, ByVal MotochoSelect As enumPrintType, Optional ByVal Mode As Integer = 0)
        Dim CellRange As String = ""

        ' SouKanjou output accepts lines up to 64 inclusive, other types up to 63; a line beyond
        ' that returns without drawing.
        If MotochoSelect = enumPrintType.SouKanjou Then
            If Line > 64 Then
                Exit Sub
            End If
        Else
            If Line >= 64 Then
                Exit Sub
            End If
        End If

        '下罫線を書く
        CellRange = "A" & Line + 6 & ":" & "AO" & Line + 6

        If Mode = 0 Then
            With XlsReport.Cell(CellRange)
                .Attr.LineBottom(BorderStyle.Hair, xlColor.Automatic)
            End With
        Else
            With XlsReport.Cell(CellRange)
                .Attr.LineBottom(BorderStyle.Thin, xlColor.Automatic)
            End With
        End If

    End Sub

    ''' <summary>
    ''' Draws hair right borders that divide a report line into columns; Mode 0 does a two-row block
    ''' (rows Line + 6 and Line + 7) at B, O, T, Y and AD, Mode 1 only row Line + 6 at O, T, Y and
    ''' AD.
    ''' </summary>
    Private Sub WriteLineRight(ByVal Line As Integer, Optional ByVal Mode As Integer = 0)
        If Mode = 0 Then
            '縦罫線を書く
            XlsReport.Cell("B" & Line + 6).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
            XlsReport.Cell("B" & Line + 7).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
            XlsReport.Cell("O" & Line + 7).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
            XlsReport.Cell("T" & Line + 7).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
            XlsReport.Cell("Y" & Line + 7).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
            XlsReport.Cell("AD" & Line + 7).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
        End If
        If Mode = 0 Or Mode = 1 Then
            XlsReport.Cell("O" & Line + 6).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
            XlsReport.Cell("T" & Line + 6).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
            XlsReport.Cell("Y" & Line + 6).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
            XlsReport.Cell("AD" & Line + 6).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
        End If

        ' Modes 2 and 3 use the Q, Y and AG boundaries instead; Mode 2 covers row Line + 6 only
        ' and Mode 3 adds row Line + 7. Any Mode above 3 draws nothing.
        If Mode = 2 Or Mode = 3 Then
            XlsReport.Cell("Q" & Line + 6).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
            XlsReport.Cell("Y" & Line + 6).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
            XlsReport.Cell("AG" & Line + 6).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
        End If

        If Mode = 3 Then
            XlsReport.Cell("Q" & Line + 7).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
            XlsReport.Cell("Y" & Line + 7).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
            XlsReport.Cell("AG" & Line + 7).Attr.LineRight(BorderStyle.Hair, xlColor.Automatic)
        End If


    End Sub


    ''' <summary>
    ''' Takes sheet rows directly, unlike WriteLineBottom and WriteLineRight, which add 6. The first
    ''' row splits columns D to O at L/M while the second row merges D to O into one shrink-to-fit
    ''' cell, and the four amount blocks from P to AO span both rows.
    ''' </summary>
    Private Sub MergeCells(ByVal FromLine As Integer, ByVal ToLine As Integer)
        XlsReport.Cell("A" & FromLine & ":B" & FromLine).Attr.MergeCells = True
        XlsReport.Cell("A" & ToLine & ":B" & ToLine).Attr.MergeCells = True
        XlsReport.Cell("D" & FromLine & ":L" & FromLine).Attr.MergeCells = True
        XlsReport.Cell("D" & ToLine & ":O" & ToLine).Attr.MergeCells = True
        XlsReport.Cell("D" & ToLine & ":O" & ToLine).Attr.ShrinkToFit = True
        XlsReport.Cell("M" & FromLine & ":O" & FromLine).Attr.MergeCells = True
        XlsReport.Cell("P" & FromLine & ":T" & ToLine).Attr.MergeCells = True
        XlsReport.Cell("U" & FromLine & ":Y" & ToLine).Attr.MergeCells = True
        XlsReport.Cell("Z" & FromLine & ":AD" & ToLine).Attr.MergeCells = True
        XlsReport.Cell("AE" & FromLine & ":AO" & ToLine).Attr.MergeCells = True
    End Sub

    ''' <summary>
    ''' Same amount blocks as MergeCells, but A to O becomes one block covering the whole row range.
    ''' </summary>
    Private Sub MergeCells2(ByVal FromLine As Integer, ByVal ToLine As Integer)
        XlsReport.Cell("A" & FromLine & ":O" & ToLine).Attr.MergeCells = True
        XlsReport.Cell("P" & FromLine & ":T" & ToLine).Attr.MergeCells = True
        XlsReport.Cell("U" & FromLine & ":Y" & ToLine).Attr.MergeCells = True
        XlsReport.Cell("Z" & FromLine & ":AD" & ToLine).Attr.MergeCells = True
        XlsReport.Cell("AE" & FromLine & ":AO" & ToLine).Attr.MergeCells = True

    End Sub

    ''' <summary>
    ''' The merged blocks start one column after the Q, Y and AG borders drawn by WriteLineRight
    ''' modes 2 and 3, so borders and merges line up.
    ''' </summary>
    Private Sub SoukanjyouMergeCells1(ByVal Line As Integer)
        XlsReport.Cell("R" & Line & ":Y" & Line).Attr.MergeCells = True
        XlsReport.Cell("Z" & Line & ":AG" & Line).Attr.MergeCells = True
        XlsReport.Cell("AH" & Line & ":AO" & Line).Attr.MergeCells = True
    End Sub

    ''' <summary>
    ''' Same three blocks as SoukanjyouMergeCells1, stretched over a row range.
    ''' </summary>
    Private Sub SoukanjyouMergeCells2(ByVal FromLine As Integer, ByVal ToLine As Integer)
        XlsReport.Cell("R" & FromLine & ":Y" & ToLine).Attr.MergeCells = True
        XlsReport.Cell("Z" & FromLine & ":AG" & ToLine).Attr.MergeCells = True
        XlsReport.Cell("AH" & FromLine & ":AO" & ToLine).Attr.MergeCells = True
    End Sub

    ''' <summary>
    ''' Two separate checks cover both states; each switch builds a new Bitmap from the stored icon
    ''' so the button gets its own image.
    ''' </summary>
    Private Sub chkExcel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExcel.CheckedChanged
        If chkExcel.Checked Then
            comPrint.Text = "出　力"
            comPrint.Image = New Bitmap(imgExcel)
            comPrint.ImageAlign = ContentAlignment.TopCenter
        End If
        If chkExcel.Checked = False Then
            comPrint.Text = "印  刷"
            comPrint.Image = New Bitmap(imgPrint)
            comPrint.ImageAlign = ContentAlignment.TopCenter
        End If
    End Sub

    ''' <summary>
    ''' Wraps the spinner around: for Minimum 0 and Maximum 13, stepping from 12 up to 13 jumps to
    ''' 1, and stepping from 1 down to 0 jumps to 12. Only a single step from the edge wraps;
    ''' reaching Maximum or Minimum from any other value is kept.
    ''' </summary>
    Private Sub txtFromMonth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFromMonth.ValueChanged
        If TempFromMonth = txtFromMonth.Maximum - 1 AndAlso txtFromMonth.Value = txtFromMonth.Maximum Then
            txtFromMonth.Value = txtFromMonth.Minimum + 1
        End If
        If TempFromMonth = txtFromMonth.Minimum + 1 AndAlso txtFromMonth.Value = txtFromMonth.Minimum Then
            txtFromMonth.Value = txtFromMonth.Maximum - 1
        End If
        ' Setting Value above re-enters this handler, which stores the wrapped value; this line
        ' then stores the same value again, so the next step compares against it.
        TempFromMonth = txtFromMonth.Value
    End Sub

    ''' <summary>
    ''' Same wrap-around rule as txtFromMonth_ValueChanged, tracked in TempToMonth.
    ''' </summary>
    Private Sub txtToMonth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtToMonth.ValueChanged
        If TempToMonth = txtToMonth.Maximum - 1 AndAlso txtToMonth.Value = txtToMonth.Maximum Then
            txtToMonth.Value = txtToMonth.Minimum + 1
        End If
        If TempToMonth = txtToMonth.Minimum + 1 AndAlso txtToMonth.Value = txtToMonth.Minimum Then
            txtToMonth.Value = txtToMonth.Maximum - 1
        End If
        TempToMonth = txtToMonth.Value
    End Sub

    ''' <summary>
    ''' Writes one month row of a SouKanjou report: title, left and right amounts and balance, with
    ''' borders and merged cells.
    ''' </summary>
    Private Sub SoukanjyouMonthPrint(ByVal motochoSelect As enumPrintType, ByVal Line As Integer, ByVal Title As String, ByVal Kingaku_L As Decimal, ByVal Kingaku_R As Decimal, ByVal Zandaka As Decimal)
        ' The bottom border is drawn under the previous line, separating this row from the one
        ' above, and the bounds check in WriteLineBottom applies to Line - 1.
        Call WriteLineBottom(Line - 1, motochoSelect, 0)
        Call WriteLineRight(Line, 2)
        Call SoukanjyouMergeCells1(Line + 6)

        ' The named template cells are addressed with a row offset of Line, while borders and
        ' merges use sheet row Line + 6, so the two must stay in step.
        XlsReport.Cell("**科目コード", 0, Line).Value = Title
        ' Each format is set before its value; "#,##0" shows 1234567 as 1,234,567 with no
        ' decimals.
        XlsReport.Cell("**借方金額", 0, Line).Attr.Format = "#,##0"
        XlsReport.Cell("**借方金額", 0, Line).Value = Kingaku_L
        XlsReport.Cell("**貸方金額", 0, Line).Attr.Format = "#,##0"
        XlsReport.Cell("**貸方金額", 0, Line).Value = Kingaku_R
        XlsReport.Cell("**残高", 0, Line).Attr.Format = "#,##0"
        XlsReport.Cell("**残高", 0, Line).Value = Zandaka
    End Sub

End Class
