' Shows budget against actual spending for one business type and a chosen month, and prints the
' table through an Excel template into a preview window. On load the form reads the highest budget
' setting count into TargetField and fills the month combo. The display button sets NowMonthFlag
' by comparing the chosen month with the operating month, then BildKamoku reads budget and
' aggregated amounts and writes one grid row per account. Subtotal rows take their values from
' fields filled by earlier rows. The print button needs a filled grid and passes every row to
' XLSPrint, which starts pages with NextPage and NextPage2 and reads the hidden code and flag
' columns.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports AdvanceSoftware.VBReport7

Partial Friend Class frmAlz_Yosan
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column indexes of gridYosan. SetGridCaption creates exactly eight columns in this order, so
    ''' a new member also needs a matching change to ColumnCount there.
    ''' </summary>
    Private Enum enumGrid
        KAMOKU_NAME     'Grid列インデックス:科目名
        YOSAN_GAKU      'Grid列インデックス:予算額
        SIKKOU_GAKU     'Grid列インデックス:当期執行額
        YOSAN_ZAN       'Grid列インデックス:予算残高
        USAGE_RATE      'Grid列インデックス:使用率
        KOTEI_CODE      'Grid列インデックス:固定コード
        KAMOKU_CODE     'Grid列インデックス:科目コード
        PRINT_FLAG      'Grid列インデックス:印刷フラグ

    End Enum

    Private Const EndMarkColor As Integer = &H8000000E

    'Grid行の地色（色に関しては、ModuleZaimuShareに変数が移動されている）
    Private Const InOutColor As Integer = &HC0C0C0

    '集計金額の要素数
    Private Const MAX_NUMBER As Integer = 13
    '臨時利用
    Dim JigyouIn As Decimal        '事業活動による収入
    Dim JigyouOut As Decimal       '事業活動による支出
    Dim JigyouTotal As Decimal     '事業活動による収支差額
    Dim SisetuIn As Decimal        '施設整備による収入
    Dim SisetuOut As Decimal       '施設整備による支出
    Dim SisetuTotal As Decimal     '施設整備等による収支差額
    Dim SonotaIn As Decimal        'その他の活動による収入
    Dim SonotaOut As Decimal       'その他の活動による支出
    Dim SonotaTotal As Decimal     'その他の活動による収支差額
    Dim ToukiTotal As Decimal      '当期活動増減額
    Dim Yobi As Decimal            '予備費
    Dim ZenkiMatu As Decimal       '前期末支払資金残高
    Dim Gappei As Decimal          '合併による受入額
    ''' <summary>
    ''' Working values for the account row being built. BildKamoku resets them to zero for every
    ''' row, so a row with no matching record shows zeros rather than the previous row's amounts.
    ''' C_Ritu is C_Jikkou as a percentage of C_Yosan.
    ''' </summary>
    Dim C_Yosan As Decimal         '予算額
    Dim C_Jikkou As Decimal        '当期執行額
    Dim C_YosanZan As Decimal      '予算残高
    Dim C_Ritu As Double           '特別実績用使用率
    ''' <summary>
    ''' Set on load to the highest 設定回数 for BusinessType, or to 1 when there is none. BildKamoku
    ''' reads only the budget rows that have this setting count.
    ''' </summary>
    Dim TargetField As Integer     '対象の年月
    ''' <summary>
    ''' Row where GetRow starts its next search, so lookups made in grid order continue from the
    ''' last match instead of rescanning from the top.
    ''' </summary>
    Dim TempTargetRow As Integer   '検索行の一時保管用
    ''' <summary>
    ''' Set by comDisplay_Click before each rebuild. True makes BildKamoku read Q_集計金額_当 with no
    ''' month condition; False makes it read Q_集計金額_前 filtered by the chosen year and month.
    ''' </summary>
    Dim NowMonthFlag As Boolean    '今年度の場合はTrue（シート桁）

    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Printing needs the rows that the display button built. The progress label and bar are shown
    ''' around XLSPrint, and the Finally block restores MousePoint_0 even if printing throws.
    ''' </summary>
    Private Sub comPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrint.Click
        Dim PrintYYYYMM As Integer

        ' A grid with no rows means nothing has been displayed yet, so the user is told to press
        ' the display button and nothing is printed.
        If gridYosan.RowCount = 0 Then
            MessageBox.Show(Me, "表示ボタンをクリックして予算管理表を表示してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        PrintYYYYMM = CheckMonth()
        System.Windows.Forms.Cursor.Current = MousePoint_1
        Try
            'ｸﾞﾘｯﾄﾞのデータを取り込む
            If gridYosan.RowCount > 0 Then
                lblNowCalcu.Visible = True
                ProgressBar1.Visible = True
                lblNowCalcu.Text = " 予算実績 印刷中．．．"
                ' DoEvents lets the label and bar repaint before the long XLSPrint call holds the
                ' UI thread.
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                '進捗状況バーセット
                ProgressBar1.Minimum = 0
                ' XLSPrint adds 1 to the bar for each grid row, so a maximum equal to the row
                ' count keeps Value inside its range.
                ProgressBar1.Maximum = gridYosan.RowCount
                ProgressBar1.Value = 0

                XLSPrint(Me.gridYosan, PrintYYYYMM)

                ' Fills the bar even when XLSPrint returned early because a page could not be
                ' started.
                ProgressBar1.Value = ProgressBar1.Maximum
                gridYosan.Enabled = True
                gridYosan.Focus()
                lblNowCalcu.Visible = False
                ProgressBar1.Visible = False
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End If
        Finally
            System.Windows.Forms.Cursor.Current = MousePoint_0
        End Try
    End Sub

    ''' <summary>
    ''' Maps codes in pairs: 1 or 2 give 1, 3 or 4 give 2, and 5 or 6 give 3. Any other value
    ''' matches no branch and returns the Short default of 0. For example, 4 returns 2 and 7 returns
    ''' 0.
    ''' </summary>
    Private Function GetTypeCode(ByRef TargetCode As Short) As Short
        If TargetCode = 1 Or TargetCode = 2 Then
            GetTypeCode = 1
        ElseIf TargetCode = 3 Or TargetCode = 4 Then
            GetTypeCode = 2
        ElseIf TargetCode = 5 Or TargetCode = 6 Then
            GetTypeCode = 3
        End If
    End Function

    ''' <summary>
    ''' The result depends only on parity and not on sign: even codes return 1 and odd codes return
    ''' 0. For example, 7 gives 0, while 8 and -2 both give 1, because -2 Mod 2 is 0.
    ''' </summary>
    Private Function GetInAndOut(ByRef TargetCode As Short) As Short
        '前処理：符号が入っている配列にを取得する場合
        '入力   ：集計コード
        '出力   ：符号位置（0=収入、1=支出）
        '機能　：符号がプラスの時は収入、マイナスの時は支出を返す
        '備考　：

        If TargetCode Mod 2 = 0 Then
            GetInAndOut = 1
        Else
            GetInAndOut = 0
        End If
    End Function

    ''' <summary>
    ''' A non-numeric input returns 0. Otherwise the Decimal quotient is turned into the String
    ''' result by implicit conversion under Option Strict Off, so "1234567" becomes 1234.567 with no
    ''' rounding.
    ''' </summary>
    Private Function Divide_1000(ByRef TargetPrice As String) As String
        '機能　：金額を1000で割って返す
        '引数　：入力＝　金額
        '　　　：返値　＝　文字列

        If VB.IsNumeric(TargetPrice) Then
            Divide_1000 = CDec(TargetPrice) / 1000
        Else
            Divide_1000 = 0
        End If

    End Function


    ''' <summary>
    ''' Searches the hidden KOTEI_CODE column for TargetCode and skips cells that are not numeric.
    ''' The first pass starts at TempTargetRow; if it finds nothing, a second pass starts at row 0.
    ''' A match also updates TempTargetRow. For example, if the last match was row 10 and the code
    ''' sits on row 4, the first pass runs to the end without a hit and the second pass returns 4.
    ''' The function returns 0 when no row matches.
    ''' </summary>
    Private Function GetRow(ByRef TargetCode As Integer) As Integer
        '機能　：引数から行インデックスを返す関数
        '引数　：TargetCode⇒対象のコード
        '戻値　：行インデックス

        Dim i As Integer
        Dim nRow As Integer
        Const TargetCol As Integer = enumGrid.KOTEI_CODE

        i = TempTargetRow
        nRow = 0
        Do While i < gridYosan.Rows.Count
            If VB.IsNumeric(gridYosan.Rows(i).Cells(TargetCol).Value) Then
                If CDbl(gridYosan.Rows(i).Cells(TargetCol).Value) = TargetCode Then
                    nRow = i
                    TempTargetRow = i
                    Exit Do
                End If
            End If
            i = i + 1
        Loop

        ' nRow still being 0 after the first pass means it found no match from TempTargetRow
        ' onward, so the search restarts from the top.
        If nRow = 0 Then
            'データが存在しない場合
            i = 0
            nRow = 0
            Do While i < gridYosan.Rows.Count
                If VB.IsNumeric(gridYosan.Rows(i).Cells(TargetCol).Value) Then
                    If CDbl(gridYosan.Rows(i).Cells(TargetCol).Value) = TargetCode Then

                        nRow = i
                        TempTargetRow = i
                        Exit Do
                    End If
                End If
                i = i + 1
            Loop
        End If

        GetRow = nRow

    End Function

    ''' <summary>
    ''' Prepares the form before any data is shown. It reads the maximum budget setting count,
    ''' builds the grid columns and fills the month list. ResumeLayout runs in Finally even if the
    ''' query fails.
    ''' </summary>
    Private Sub frmAlz_Yosan_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim rs As ADODB.Recordset
        Dim strSQL As System.Text.StringBuilder

        Me.SuspendLayout()

        Try
            ' Uses the designed size as the minimum so the user cannot shrink the form and hide
            ' the grid columns.
            Me.MinimumSize = Me.Size
            Me.Text = Me.Text & " - " & GetKeiriName()


            'メニューの使用不可項目設定（最大化ボタン）
            Call ClassMenu.MenuDisable(Me, 61536)

            lblKeiri.Text = " ｻｰﾋﾞｽ区分：【 " & GetKeiriName() & " 】"
            lblNowCalcu.Text = ""

            comPrint.Enabled = False


            ' Because of the MAX aggregate, the query returns one row even when there are no
            ' budget rows, with a NULL value in that case. The IsDBNull branch then sets
            ' TargetField to 1.
            strSQL = New System.Text.StringBuilder

            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  MAX(M_予算.設定回数) AS 設定回数の最大")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_予算")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine("  事業区分 = " & BusinessType)

            rs = New ADODB.Recordset
            rs.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            With rs
                Try
                    If Not .EOF Then
                        '設定回数の最大値を取得し、対象フィールドとする
                        TargetField = VB.IIf(IsDBNull(.Fields("設定回数の最大").Value), 1, .Fields("設定回数の最大").Value)
                    Else
                        TargetField = 1
                    End If
                Finally
                    ' The inner Finally closes the recordset even if reading the field throws.
                    .Close()
                End Try
            End With

            'タグプロパティに印刷処理を行っている旨セットする
            TargetForm = Me

            TargetForm = Nothing

            'Grid項目名セット
            SetGridCaption()

            ' DropDownList limits the choice to listed months. OwnerDrawFixed hands item drawing
            ' to cmbMonth_DrawItem, which must stay attached or the items would not be drawn.
            cmbMonth.DropDownStyle = ComboBoxStyle.DropDownList
            cmbMonth.DrawMode = DrawMode.OwnerDrawFixed

            Call ClassComboMonth.SetCmbMonth(cmbMonth)


            ' Selects the first month only when the list has items, and sizes the dropdown to the
            ' full item count.
            If cmbMonth.Items.Count > 0 Then
                cmbMonth.MaxDropDownItems = cmbMonth.Items.Count
                cmbMonth.SelectedIndex = 0
            End If


        Finally
            Me.ResumeLayout()
        End Try

        '進捗状況フレーム隠す
        lblNowCalcu.Visible = False

        ProgressBar1.Value = 0

        ' The print button stays disabled during setup and is enabled only at the end of load.
        ' chkZeroView starts checked, so by default XLSPrint leaves out named rows that PrintCheck
        ' rejects.
        comPrint.Enabled = True
        '帳票時、０円は印字しない事とした＞＞＞それが設定型にしました。
        chkZeroView.Checked = True

    End Sub

    ''' <summary>
    ''' Turns ColorID into an OLE colour value and applies it to every cell of the row. IDs 0 to 3
    ''' are recognised; any other ID leaves myColor at 0. BildKamoku passes 1 for KamokuCode -1 rows
    ''' and 0 for KamokuCode -2 rows. TargetRow must be a valid row index.
    ''' </summary>
    Private Sub GridMaskHandler(ByRef ColorID As Integer, ByRef TargetRow As Integer)
        '関数名　：GridMaskHandler
        '機能　：指定行の全セルの地色を設定する
        '引数　：色ID、対象行
        '備考　：

        Dim xCell As DataGridViewCell
        Dim xRow As DataGridViewRow

        Dim myColor As Double

        Select Case ColorID
            Case 0
                myColor = &HFFFFC0
            Case 1
                myColor = &HFFFDE6
            Case 2
                myColor = &HC0C0C0
            Case 3
                myColor = &H8000000E
        End Select

        xRow = gridYosan.Rows(TargetRow)

        For Each xCell In xRow.Cells
            xCell.Style.BackColor = ColorTranslator.FromOle(CInt(myColor))
        Next

    End Sub

    ''' <summary>
    ''' Removes the RPT_予算 rows where 当初予算, 前年予算 and 比較額 are all zero. A row with any of the three
    ''' non-zero is kept.
    ''' </summary>
    Private Sub DelZeroPrice()
        'テーブルをdeleteするのが主の関数
        Dim strSQL As System.Text.StringBuilder = New System.Text.StringBuilder

        strSQL.AppendLine("DELETE")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  RPT_予算")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine("  RPT_予算.当初予算 = 0")
        strSQL.AppendLine("  AND RPT_予算.前年予算 =0")
        strSQL.AppendLine("  AND RPT_予算.比較額 = 0")
        DB.Execute(strSQL.ToString)

    End Sub


    Private Sub frmAlz_Yosan_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub


    ''' <summary>
    ''' Rebuilds the eight grid columns from scratch in enumGrid order, with header fonts at size 9
    ''' and the money and rate columns right-aligned. The row height set at the end applies only to
    ''' rows added afterwards, so this must run before BildKamoku adds rows.
    ''' </summary>
    Private Sub SetGridCaption()

        gridYosan.SuspendLayout()

        Try
            With gridYosan

                .Columns.Clear()

                '作成するColumnの数を設定。
                .ColumnCount = 8

                'それぞれのColumnのNameプロパティとHeaderTextプロパティを設定する。
                .Columns(enumGrid.KAMOKU_NAME).Name = "Name"
                .Columns(enumGrid.KAMOKU_NAME).HeaderText = "科  目  名"
                .Columns(enumGrid.KAMOKU_NAME).Width = 240
                .Columns(enumGrid.KAMOKU_NAME).HeaderCell.Style.Font = _
                    New System.Drawing.Font(.DefaultCellStyle.Font.FontFamily, 9)
                '詳細データ
                .Columns(enumGrid.YOSAN_GAKU).Name = "Yosan"
                .Columns(enumGrid.YOSAN_GAKU).HeaderText = "予 算 額"
                .Columns(enumGrid.YOSAN_GAKU).Width = 133
                .Columns(enumGrid.YOSAN_GAKU).HeaderCell.Style.Font = _
                    New System.Drawing.Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.YOSAN_GAKU).DefaultCellStyle.Alignment = _
                    DataGridViewContentAlignment.MiddleRight

                '合計データ
                .Columns(enumGrid.SIKKOU_GAKU).Name = "TouZan"
                .Columns(enumGrid.SIKKOU_GAKU).HeaderText = "当期執行額"
                .Columns(enumGrid.SIKKOU_GAKU).Width = 133
                .Columns(enumGrid.SIKKOU_GAKU).HeaderCell.Style.Font = _
                    New System.Drawing.Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.SIKKOU_GAKU).DefaultCellStyle.Alignment = _
                    DataGridViewContentAlignment.MiddleRight

                '累積データ
                .Columns(enumGrid.YOSAN_ZAN).Name = "YosanZan"
                .Columns(enumGrid.YOSAN_ZAN).HeaderText = "予算残高"
                .Columns(enumGrid.YOSAN_ZAN).Width = 133
                .Columns(enumGrid.YOSAN_ZAN).HeaderCell.Style.Font = _
                    New System.Drawing.Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.YOSAN_ZAN).DefaultCellStyle.Alignment = _
                    DataGridViewContentAlignment.MiddleRight

                .Columns(enumGrid.USAGE_RATE).Name = "Usage"
                .Columns(enumGrid.USAGE_RATE).HeaderText = "使用率（％）"
                .Columns(enumGrid.USAGE_RATE).Width = 90
                .Columns(enumGrid.USAGE_RATE).HeaderCell.Style.Font = _
                    New System.Drawing.Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.USAGE_RATE).DefaultCellStyle.Alignment = _
                    DataGridViewContentAlignment.MiddleRight

                ' ｺｰﾄﾞ
                .Columns(enumGrid.KOTEI_CODE).Name = "Code"
                ' Visible False keeps these columns off screen. They still hold the
                ' codes and the print flag, which XLSPrint, GetRow and CellPainting read.
                .Columns(enumGrid.KOTEI_CODE).HeaderText = "固定コード"
                .Columns(enumGrid.KOTEI_CODE).HeaderCell.Style.Font = _
                    New System.Drawing.Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.KOTEI_CODE).Visible = False


                ' 科目コード
                .Columns(enumGrid.KAMOKU_CODE).Name = "KamokuCode"
                .Columns(enumGrid.KAMOKU_CODE).HeaderText = "科目コード"
                .Columns(enumGrid.KAMOKU_CODE).HeaderCell.Style.Font = _
                    New System.Drawing.Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.KAMOKU_CODE).Visible = False

                'Print Flag
                .Columns(enumGrid.PRINT_FLAG).Name = "PrintFlag"
                .Columns(enumGrid.PRINT_FLAG).HeaderText = "印刷フラグ"
                .Columns(enumGrid.PRINT_FLAG).HeaderCell.Style.Font = _
                    New System.Drawing.Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(enumGrid.PRINT_FLAG).Visible = False


            End With
        Finally
            gridYosan.ResumeLayout()
        End Try

        '行の高さ設定=20
        gridYosan.RowTemplate.Height = 20

    End Sub

    ''' <summary>
    ''' Disables the grid while BildKamoku rebuilds it, so the user cannot click rows that are being
    ''' replaced. Focus then returns to the rebuilt grid.
    ''' </summary>
    Private Sub ViewFlexGrid()
        'Gridに表示

        gridYosan.Enabled = False

        '科目の表示
        Call BildKamoku()

        gridYosan.Enabled = True
        gridYosan.Focus()


    End Sub

    ''' <summary>
    ''' Builds the display in several steps. It reads budget amounts for TargetField into KinRec and
    ''' aggregated amounts into JikRec, both as client-side recordsets. It then walks the accounts
    ''' from ClassKamokuYosan and adds a row for each one whose KijunKamoku is 1. For each row it
    ''' filters both recordsets by KoteiCode and writes the budget, actual, remainder and usage
    ''' rate. Rows whose KoteiCode is not positive get a name but blank amounts. Both recordsets are
    ''' closed in Finally.
    ''' </summary>
    Private Sub BildKamoku()
        Dim c As Integer

        Dim KinRec As ADODB.Recordset
        Dim JikRec As ADODB.Recordset
        Dim strSQL As System.Text.StringBuilder
        Dim Kamoku As ClassKamoku.stKamoku
        Dim YYYYMM As Integer

        YYYYMM = CheckMonth()

        strSQL = New System.Text.StringBuilder()

        ' Reads budget amounts for the selected setting count. The WHERE condition on M_科目.事業区分
        ' drops budget rows with no matching account, even though the join is a LEFT JOIN.
        strSQL.AppendLine("SELECT")
        strSQL.AppendLine(" M_予算.固定コード,")
        strSQL.AppendLine(" M_予算.設定回数,")
        strSQL.AppendLine(" M_予算.予算額")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine(" M_予算")
        strSQL.AppendLine(" LEFT JOIN M_科目 ON (M_予算.事業区分 = M_科目.事業区分) AND (M_予算.固定コード = M_科目.固定コード)")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine(" M_予算.設定回数 = " & TargetField)
        strSQL.AppendLine(" AND M_科目.事業区分 = " & BusinessType)
        strSQL.AppendLine("ORDER BY")
        strSQL.AppendLine(" M_予算.固定コード,")
        strSQL.AppendLine(" M_予算.設定回数;")

        KinRec = New ADODB.Recordset
        ' A client-side cursor lets Filter be set repeatedly on the same recordset. ADO makes the
        ' Optimize property available only with a client cursor; it builds an index on 固定コード that
        ' speeds up those filters.
        KinRec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        KinRec.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        KinRec.Fields("固定コード").Properties("Optimize").Value = True

        strSQL = New System.Text.StringBuilder

        ' The current-month query has no year or month condition. The other query splits YYYYMM
        ' into a year, the integer part of YYYYMM / 100, and a month, YYYYMM Mod 100.
        If NowMonthFlag = True Then

            strSQL.AppendLine("SELECT")
            strSQL.AppendLine(" Q_集計金額_当.固定コード,")
            strSQL.AppendLine(" M_科目.種別,")
            strSQL.AppendLine(" Q_集計金額_当.式当月残,")
            strSQL.AppendLine(" Q_集計金額_当.事業区分")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" Q_集計金額_当")
            strSQL.AppendLine(" LEFT JOIN M_科目 ON (Q_集計金額_当.固定コード = M_科目.固定コード)")
            strSQL.AppendLine(" AND (Q_集計金額_当.事業区分 = M_科目.事業区分)")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine(" Q_集計金額_当.事業区分 = " & BusinessType & ";")

        Else

            strSQL.AppendLine("SELECT")
            strSQL.AppendLine(" Q_集計金額_前.固定コード,")
            strSQL.AppendLine(" M_科目.種別,")
            strSQL.AppendLine(" Q_集計金額_前.式当月残,")
            strSQL.AppendLine(" Q_集計金額_前.事業区分")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" Q_集計金額_前")
            strSQL.AppendLine(" LEFT JOIN M_科目 ON (Q_集計金額_前.固定コード = M_科目.固定コード)")
            strSQL.AppendLine(" AND (Q_集計金額_前.事業区分 = M_科目.事業区分)")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine(" Q_集計金額_前.事業区分 = " & BusinessType)
            strSQL.AppendLine(" AND Q_集計金額_前.Year = " & Int(YYYYMM / 100).ToString)
            strSQL.AppendLine(" AND Q_集計金額_前.Month = " & Int(YYYYMM Mod 100).ToString & ";")
        End If


        JikRec = New ADODB.Recordset
        JikRec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        JikRec.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        JikRec.Fields("固定コード").Properties("Optimize").Value = True

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        gridYosan.SuspendLayout()

        Try


            ' The section totals are cleared here because the subtotal cases only read values set
            ' by earlier rows of this same pass.
            c = 0

            JigyouIn = 0 : JigyouOut = 0 : JigyouTotal = 0
            SisetuIn = 0 : SisetuOut = 0 : SisetuTotal = 0
            SonotaIn = 0 : SonotaOut = 0 : SonotaTotal = 0
            ToukiTotal = 0 : Yobi = 0 : ZenkiMatu = 0 : Gappei = 0

            With gridYosan

                ' Clears the previous rows so that pressing the display button again rebuilds the
                ' table instead of appending to it.
                .RowCount = 0

                'Using句の引数にNothingを渡すと、「引数'変数'は'Nothing'にできません」のエラーが発生するため、使用しない

                Dim obj As ClassKamokuYosan = New ClassKamokuYosan(BusinessType, False)
                For Each Kamoku In obj.List

                    ' Accounts whose KijunKamoku is not 1 are skipped entirely and get no grid
                    ' row.
                    If Kamoku.KijunKamoku = 1 Then

                        ' Rows.Add returns the new row's index, and c addresses all the cell
                        ' writes that follow.
                        c = gridYosan.Rows.Add

                        C_Yosan = 0
                        C_Jikkou = 0
                        C_YosanZan = 0
                        C_Ritu = 0

                        'ｺｰﾄﾞ存在科目の項目設定
                        gridYosan.Rows(c).Cells(enumGrid.KAMOKU_NAME).Value = ClassKamoku.SpaceKamokuName(Kamoku.Syubetu, Kamoku.PrintKamokuName)

                        gridYosan.Rows(c).Cells(enumGrid.KOTEI_CODE).Value = Kamoku.KoteiCode
                        gridYosan.Rows(c).Cells(enumGrid.KAMOKU_CODE).Value = Kamoku.KamokuCode

                        gridYosan.Rows(c).Cells(enumGrid.PRINT_FLAG).Value = Kamoku.PrintFlag

                        ' Only a positive KoteiCode receives amounts. Other rows act as headings,
                        ' with their amount cells set to empty strings.
                        If Kamoku.KoteiCode > 0 Then
                            ' Filter narrows KinRec to this code. EOF afterwards means there is no
                            ' budget record, and C_Yosan then stays 0.
                            KinRec.Filter = "固定コード = " & Kamoku.KoteiCode
                            If Not KinRec.EOF Then
                                ' A NULL amount is read as 0, so the remainder and rate below
                                ' still compute.
                                C_Yosan = If(IsDBNull(KinRec.Fields("予算額").Value), 0, KinRec.Fields("予算額").Value)
                            End If

                            JikRec.Filter = "固定コード = " & Kamoku.KoteiCode
                            If Not JikRec.EOF Then
                                C_Jikkou = If(IsDBNull(JikRec.Fields("式当月残").Value), 0, JikRec.Fields("式当月残").Value)

                                ' 19/09/06 項目追加に柔軟に対応出来る様に大幅変更
                                Select Case Kamoku.KoteiCode
                                    ' Subtotals are built from rows met earlier in the list.
                                    ' 980001 and 980002 must come before 980000, and the same
                                    ' holds for the 9801xx and 9802xx groups. 980400 uses the
                                    ' three differences less 980300. 980402 adds 980401 and 990310
                                    ' to 980400. These fields are cleared at the start of each
                                    ' display, and a case only runs when the query has a row for
                                    ' that code.
                                    ' Example: income 1,200,000 and expense 1,000,000 give 200,000
                                    ' on the 980000 row.
                                    Case Is = 980001
                                        JigyouIn = C_Jikkou
                                    Case Is = 980002
                                        JigyouOut = C_Jikkou
                                    Case Is = 980000
                                        JigyouTotal = JigyouIn - JigyouOut
                                        C_Jikkou = JigyouTotal

                                    Case Is = 980101
                                        SisetuIn = C_Jikkou
                                    Case Is = 980102
                                        SisetuOut = C_Jikkou
                                    Case Is = 980100
                                        SisetuTotal = SisetuIn - SisetuOut
                                        C_Jikkou = SisetuTotal

                                    Case Is = 980201
                                        SonotaIn = C_Jikkou
                                    Case Is = 980202
                                        SonotaOut = C_Jikkou
                                    Case Is = 980200
                                        SonotaTotal = SonotaIn - SonotaOut
                                        C_Jikkou = SonotaTotal

                                    Case Is = 980300
                                        Yobi = C_Jikkou
                                    Case Is = 980400
                                        ToukiTotal = JigyouTotal + SisetuTotal + SonotaTotal - Yobi
                                        C_Jikkou = ToukiTotal
                                    Case Is = 980401
                                        ZenkiMatu = C_Jikkou
                                    Case Is = 990310
                                        Gappei = C_Jikkou
                                    Case Is = 980402
                                        C_Jikkou = ToukiTotal + ZenkiMatu + Gappei

                                End Select
                            End If

                            '予算残高算出
                            C_YosanZan = C_Yosan - C_Jikkou

                            ' A zero budget would divide by zero, so C_Ritu stays 0 in that case
                            ' and the row shows 0.00.
                            If C_Yosan <> 0 Then
                                C_Ritu = C_Jikkou / C_Yosan * 100
                            End If
                            ' The cells hold formatted strings with thousands separators. XLSPrint
                            ' reads these strings back and converts them implicitly to Decimal.
                            .Rows(c).Cells(enumGrid.YOSAN_GAKU).Value = C_Yosan.ToString("#,##0")
                            .Rows(c).Cells(enumGrid.SIKKOU_GAKU).Value = C_Jikkou.ToString("#,##0")
                            .Rows(c).Cells(enumGrid.YOSAN_ZAN).Value = C_YosanZan.ToString("#,##0")
                            ' The subtotal and balance codes listed here show a blank usage rate
                            ' instead of a percentage.
                            If Kamoku.KoteiCode = 980000 Or Kamoku.KoteiCode = 980100 Or Kamoku.KoteiCode = 980200 Or Kamoku.KoteiCode = 980300 Or Kamoku.KoteiCode = 980400 Or Kamoku.KoteiCode = 980401 Or Kamoku.KoteiCode = 980402 Then
                                .Rows(c).Cells(enumGrid.USAGE_RATE).Value = ""
                            Else
                                .Rows(c).Cells(enumGrid.USAGE_RATE).Value = ToRoundUp(C_Ritu, 2).ToString("0.00")
                            End If
                        Else
                            '量的科目の項目設定
                            .Rows(c).Cells(enumGrid.YOSAN_GAKU).Value = ""
                            .Rows(c).Cells(enumGrid.SIKKOU_GAKU).Value = ""
                            .Rows(c).Cells(enumGrid.YOSAN_ZAN).Value = ""
                            .Rows(c).Cells(enumGrid.USAGE_RATE).Value = ""
                        End If

                        ' KamokuCode -1 and -2 mark rows that get a background colour through
                        ' GridMaskHandler.
                        If Kamoku.KamokuCode = -1 Then GridMaskHandler(1, c)

                        '地色の設定
                        If Kamoku.KamokuCode = -2 Then GridMaskHandler(0, c)

                    End If

                Next Kamoku
            End With

        Finally
            ' Restores the layout and cursor and closes both recordsets even if a row fails while
            ' being built.
            gridYosan.ResumeLayout()

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            '後処理
            KinRec.Close()
            JikRec.Close()
        End Try

        gridYosan.DefaultCellStyle.Font = _
                    New System.Drawing.Font(gridYosan.DefaultCellStyle.Font.FontFamily, 9)


        'ソート機能は後回し。(ソートに関して制御を行わないとGridでの操作が出来ないため、停止）
        Dim column As DataGridViewColumn

        ' Turning off sorting keeps the rows in account-list order. XLSPrint prints the rows in
        ' that order, and the subtotal rows sit under the items they sum.
        For Each column In gridYosan.Columns
            'ソートができないようにする（青い下矢印が表示されなくなります）
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        'ユーザーによる列の幅の変更は出来ないようにする
        gridYosan.AllowUserToResizeColumns = False
        'ユーザーによる行の高さの変更は出来ないようにする
        gridYosan.AllowUserToResizeRows = False


    End Sub

    ''' <summary>
    ''' Sends the grid to an Excel-template report, one grid row at a time, and shows the result in
    ''' a maximised preview. The first page comes from NextPage and holds 48 lines starting at sheet
    ''' row 7. Later pages come from NextPage2 and hold 50 lines starting at row 5. RRow is the line
    ''' within the current page and advances only when a row is written. If a single row throws, the
    ''' error is written to the console and the loop continues with the next row.
    ''' </summary>
    Private Sub XLSPrint(ByRef grid As DataGridView, ByVal yyyymm As Integer)
        '引数のGridに表示されている内容をEXCELへ転送する

        Dim PageNo As Integer
        Dim LineCount As Integer

        Dim CellLine As Integer

        Dim SetAddress As String

        Dim xYosan As Decimal
        Dim xSikkou As Decimal
        Dim xZan As Decimal
        Dim xO1 As Integer
        Dim tmpPrint As Boolean
        Dim MyColor As xlColor

        Dim RRow As Integer


        RRow = 0

        '帳票オブジェクト生成
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\P_XLT\予算実績.XLT"

        '印刷プレビュー
        _viewerControl = New PPLib.frmPreview
        _viewerControl.WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        _viewerControl.DocumentTitle = CStr(CInt(yyyymm / 100)) & "年" & CStr(yyyymm Mod 100) & "月 予算管理"

        XlsReport.Report.Start()
        XlsReport.Report.File()

        PageNo = 1

        LineCount = 0
        ' If the first page cannot be started, the report error is shown and nothing is printed.
        If NextPage(PageNo, yyyymm) <> 0 Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End If

        SetAddress = ""

        'ポインター砂時計
        Cursor.Current = MousePoint_1

        Try
            For OutCount As Integer = 0 To gridYosan.RowCount - 1

                Try
                    ' LineCount is the number of detail lines per page, and CellLine is the sheet
                    ' row of the first line, used for the border range below.
                    If PageNo = 1 Then
                        LineCount = 48
                        CellLine = 7
                    Else
                        LineCount = 50
                        CellLine = 5
                    End If

                    xSikkou = 0
                    xYosan = 0
                    xZan = 0
                    xO1 = 0
                    tmpPrint = False

                    '科目名と印刷フラグの関係は「印刷フラグテーブル、仮テーブル12/19」【21の処理】
                    ' 19/09/12 印刷位置変更
                    If VB.IsNumeric(gridYosan.Rows(OutCount).Cells(enumGrid.YOSAN_GAKU).Value) Then
                        ' Implicit conversion under Option Strict Off turns the formatted text
                        ' into a Decimal; cells that are not numeric leave 0.
                        xYosan = gridYosan.Rows(OutCount).Cells(enumGrid.YOSAN_GAKU).Value
                    End If
                    If VB.IsNumeric(gridYosan.Rows(OutCount).Cells(enumGrid.SIKKOU_GAKU).Value) Then
                        xSikkou = gridYosan.Rows(OutCount).Cells(enumGrid.SIKKOU_GAKU).Value
                    End If
                    If VB.IsNumeric(gridYosan.Rows(OutCount).Cells(enumGrid.YOSAN_ZAN).Value) Then
                        xZan = gridYosan.Rows(OutCount).Cells(enumGrid.YOSAN_ZAN).Value
                    End If
                    If VB.IsNumeric(gridYosan.Rows(OutCount).Cells(enumGrid.KOTEI_CODE).Value) Then
                        xO1 = gridYosan.Rows(OutCount).Cells(enumGrid.KOTEI_CODE).Value
                    End If

                    ' The hidden PRINT_FLAG cell holds the account's PrintFlag. A True value makes
                    ' PrintCheck accept the row even when its amounts are zero.
                    If gridYosan.Rows(OutCount).Cells(enumGrid.PRINT_FLAG).Value = True Then
                        tmpPrint = True
                    End If

                    '科目の背景色指定　(印字されないので追加）
                    Select Case xO1

                        Case 980001, 980002, 980101, 980102, 980201, 980202
                            MyColor = xlColor.Blue

                        Case 980000, 980100, 980200, 990310, 980400, 980402
                            MyColor = xlColor.White

                        Case Else
                            MyColor = xlColor.LightCyan

                    End Select

                    XlsReport.Cell("**科目名", 0, RRow).Attr.BackColor = MyColor
                    XlsReport.Cell("**予算額", 0, RRow).Attr.BackColor = MyColor
                    XlsReport.Cell("**当期執行額", 0, RRow).Attr.BackColor = MyColor
                    XlsReport.Cell("**予算残高", 0, RRow).Attr.BackColor = MyColor
                    XlsReport.Cell("**使用率", 0, RRow).Attr.BackColor = MyColor


                    '科目名
                    If Trim(gridYosan.Rows(OutCount).Cells(enumGrid.KAMOKU_NAME).Value) <> "" Then
                        ' With the box checked, a row is written only when PrintCheck accepts it.
                        ' With the box unchecked, every named row is written.
                        If chkZeroView.Checked Then

                            If PrintCheck(tmpPrint, xYosan, xSikkou) = True Then

                                ' Rows with a positive code get all five values. Heading rows get
                                ' only their name.
                                If gridYosan.Rows(OutCount).Cells(enumGrid.KOTEI_CODE).Value > 0 Then
                                    XlsReport.Cell("**科目名", 0, RRow).Value = gridYosan.Rows(OutCount).Cells(enumGrid.KAMOKU_NAME).Value
                                    XlsReport.Cell("**予算額", 0, RRow).Value = gridYosan.Rows(OutCount).Cells(enumGrid.YOSAN_GAKU).Value
                                    XlsReport.Cell("**当期執行額", 0, RRow).Value = gridYosan.Rows(OutCount).Cells(enumGrid.SIKKOU_GAKU).Value
                                    XlsReport.Cell("**予算残高", 0, RRow).Value = gridYosan.Rows(OutCount).Cells(enumGrid.YOSAN_ZAN).Value
                                    XlsReport.Cell("**使用率", 0, RRow).Value = gridYosan.Rows(OutCount).Cells(enumGrid.USAGE_RATE).Value
                                Else
                                    XlsReport.Cell("**科目名", 0, RRow).Value = gridYosan.Rows(OutCount).Cells(enumGrid.KAMOKU_NAME).Value
                                End If

                                If RRow < LineCount - 1 Then
                                    ' Draws a thin bottom border under the line. Example: on page
                                    ' 1, RRow 0 gives B7:AL7; on a later page, RRow 3 gives
                                    ' B8:AL8. The last line of a page gets no border.
                                    SetAddress = "B" & CStr(RRow + CellLine) & ":AL" & CStr(RRow + CellLine)
                                    XlsReport.Cell(SetAddress).Attr.LineBottom(AdvanceSoftware.VBReport7.BorderStyle.Thin, xlColor.Automatic)
                                End If
                                RRow = RRow + 1
                            End If

                        Else
                            If gridYosan.Rows(OutCount).Cells(enumGrid.KOTEI_CODE).Value > 0 Then

                                XlsReport.Cell("**科目名", 0, RRow).Value = gridYosan.Rows(OutCount).Cells(enumGrid.KAMOKU_NAME).Value
                                XlsReport.Cell("**予算額", 0, RRow).Value = gridYosan.Rows(OutCount).Cells(enumGrid.YOSAN_GAKU).Value
                                XlsReport.Cell("**当期執行額", 0, RRow).Value = gridYosan.Rows(OutCount).Cells(enumGrid.SIKKOU_GAKU).Value
                                XlsReport.Cell("**予算残高", 0, RRow).Value = gridYosan.Rows(OutCount).Cells(enumGrid.YOSAN_ZAN).Value
                                XlsReport.Cell("**使用率", 0, RRow).Value = gridYosan.Rows(OutCount).Cells(enumGrid.USAGE_RATE).Value
                            Else
                                XlsReport.Cell("**科目名", 0, RRow).Value = gridYosan.Rows(OutCount).Cells(enumGrid.KAMOKU_NAME).Value
                            End If

                            If RRow < LineCount - 1 Then
                                SetAddress = "B" & CStr(RRow + CellLine) & ":AL" & CStr(RRow + CellLine)
                                XlsReport.Cell(SetAddress).Attr.LineBottom(AdvanceSoftware.VBReport7.BorderStyle.Thin, xlColor.Automatic)
                            End If
                            RRow = RRow + 1
                        End If

                    End If

                    ' A new page starts only when the current one is full and more grid rows
                    ' remain, so no empty page follows the last row.
                    If OutCount < gridYosan.RowCount - 1 Then
                        If RRow > LineCount - 1 Then
                            XlsReport.Page.End()
                            If NextPage2(PageNo, yyyymm) <> 0 Then
                                MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                Exit Sub
                            End If
                            PageNo = PageNo + 1
                            RRow = 0
                        End If
                    End If

                Catch ex As Exception
                    Console.Write(ex.Message)
                End Try

                '進捗状況バーのカウントアップ
                ProgressBar1.Value = ProgressBar1.Value + 1

            Next
        Finally
            'ポインター通常に
            Cursor.Current = MousePoint_0
        End Try

        ' Closes the last page and the report. The page total feeds the preview's page count.
        XlsReport.Page.End()
        XlsReport.Report.End()

        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        ' Opens the preview as a modal dialog owned by this form, so printing returns only after
        ' the preview is closed.
        _viewerControl.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Starts a page from the "予算実績比較" sheet. It fills the title, facility and account names and
    ''' the approval box. The title joins DispReportYear with the month padded with spaces to two
    ''' characters and turns it into full-width text. The footer uses Excel codes: &amp;P for page
    ''' number, &amp;N for total pages and &amp;D for date, all at font size 9. The caller treats
    ''' any non-zero ErrorNo as failure.
    ''' </summary>
    Private Function NextPage(ByVal Page As Integer, ByRef yyyymm As Integer) As ErrorNo

        XlsReport.Page.Start("予算実績比較", "1")
        XlsReport.Cell("**タイトル").Value = VB.StrConv(DispReportYear & (yyyymm Mod 100).ToString.PadLeft(2), VbStrConv.Wide) & "月　予算管理"
        XlsReport.Cell("**施設名").Value = GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = GetKeiriName()

        '決裁欄
        PrintKessaiMark(XlsReport)

        XlsReport.Page.Attr.Footer("", "&" & Chr(&H22) & "ＭＳ ゴシック" & Chr(&H22) & "&09&P / &N", "&" & Chr(&H22) & "ＭＳ ゴシック" & Chr(&H22) & "&09&D")

        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' Starts a continuation page from the "予算実績比較_2" sheet. It fills the same title, names and
    ''' footer as NextPage but has no approval box.
    ''' </summary>
    Private Function NextPage2(ByVal Page As Integer, ByRef yyyymm As Integer) As ErrorNo

        XlsReport.Page.Start("予算実績比較_2", "1")
        XlsReport.Cell("**タイトル").Value = VB.StrConv(DispReportYear & (yyyymm Mod 100).ToString.PadLeft(2), VbStrConv.Wide) & "月　予算管理"
        XlsReport.Cell("**施設名").Value = GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = GetKeiriName()

        XlsReport.Page.Attr.Footer("", "&" & Chr(&H22) & "ＭＳ ゴシック" & Chr(&H22) & "&09&P / &N", "&" & Chr(&H22) & "ＭＳ ゴシック" & Chr(&H22) & "&09&D")

        Return XlsReport.ErrorNo
    End Function
    ' 19/09/05 色変え機能新設
    Private Sub gridYosan_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles gridYosan.CellPainting

        ' Applies to every data cell, since header cells have index -1 and are skipped. It reads
        ' the row's hidden code on each paint, and the six component codes get a tinted
        ' background. The colour changes only for this paint, so it follows the code after every
        ' rebuild.
        Dim datagrid As DataGridView = DirectCast(sender, DataGridView)
        Dim lCode As Integer

        If 0 <= e.RowIndex AndAlso 0 <= e.ColumnIndex Then

            ' An empty or non-numeric code becomes 0, which leaves the cell's colour unchanged.
            lCode = If(VB.IsNumeric(datagrid.Item(enumGrid.KOTEI_CODE, e.RowIndex).Value), CInt(datagrid.Item(enumGrid.KOTEI_CODE, e.RowIndex).Value), 0)
            If 0 < lCode Then
                Select Case lCode
                    Case 980001, 980002, 980101, 980102, 980201, 980202
                        e.CellStyle.BackColor = ColorTranslator.FromOle(&HFFFDE6)
                End Select
            End If
        End If

    End Sub
    ''' <summary>
    ''' Accepts a row when its print flag is set or when its budget or actual amount is not zero.
    ''' The remaining balance is not checked. For example, with the flag False, amounts of 0 and 0
    ''' return False, while 0 and 5,000 return True.
    ''' </summary>
    Private Function PrintCheck(ByRef Print As Boolean, ByRef Yosan As Decimal, ByRef Sikkou As Decimal) As Boolean
        Dim Flag As Boolean

        Flag = False
        If Print = True Then
            Flag = True
        ElseIf Yosan <> 0 Or Sikkou <> 0 Then
            Flag = True
        End If

        PrintCheck = Flag
    End Function
    ''' <summary>
    ''' NowMonthFlag is reset on every press and becomes True only when the chosen month equals
    ''' OperateYear * 100 + OperateMonth. BildKamoku reads the flag to pick its source query.
    ''' </summary>
    Private Sub comDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comDisplay.Click
        Dim yyyymm As Integer

        NowMonthFlag = False
        '対象月のチェック
        yyyymm = CheckMonth()
        If (OperateYear * 100 + OperateMonth) = yyyymm Then
            NowMonthFlag = True
        End If

        ViewFlexGrid()

    End Sub

    ''' <summary>
    ''' Required because cmbMonth is owner-drawn. All drawing is handed to
    ''' ClassComboMonth.ComboDrawItem.
    ''' </summary>
    Private Sub cmbMonth_DrawItem(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.DrawItemEventArgs) _
                                Handles cmbMonth.DrawItem


        Dim targetCombo As System.Windows.Forms.ComboBox
        targetCombo = CType(sender, System.Windows.Forms.ComboBox)

        '内部の共通関数を呼び出し
        ClassComboMonth.ComboDrawItem(targetCombo, e)

    End Sub


    ''' <summary>
    ''' Returns the selected month as a yyyymm integer, which callers split with / 100 and Mod 100.
    ''' BildKamoku and comPrint_Click each call it again, so they use the selection current at that
    ''' moment.
    ''' </summary>
    Private Function CheckMonth() As Integer

        Return ClassComboMonth.GetComboYearMonth(cmbMonth)

    End Function


End Class
