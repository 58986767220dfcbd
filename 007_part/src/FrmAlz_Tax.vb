' Builds and previews a simplified-tax income classification sheet for one month, grouped either
' by account or by business division, from an Excel template through the VBReport XlsReport
' object. The month combo box supplies a year*100+month value; the print button passes it to
' SetPrint_KaniKazeiIn, which queries the database into a list of stKaniKazeiInput records, and
' then to XLSPrint_KaniKazeiInput, which lays those records out row by row with subtotals and a
' grand total. NextPage_KaniKazeiInput opens every page and fills the header cells. The
' KaniKazeiMode field, set by the two radio buttons, is read by both the query and the layout. The
' query's sort order and the layout's grouping must agree, because groups are detected by
' comparing neighbouring records.
Imports System.Text
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class FrmAlz_Tax
    ''' <summary>
    ''' 簡易課税印刷種別
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum enumKaniKazeiMode
        ''' <summary>
        ''' Account mode: the query sorts by fixed code and then division, and the layout starts a
        ''' new group and subtotal whenever KoteiCode changes.
        ''' </summary>
        Kamoku
        ''' <summary>
        ''' Division mode, the field's initial value: the query sorts by division and then fixed
        ''' code, and the layout groups and subtotals on ServiceKubunID.
        ''' </summary>
        ServiceKubun
    End Enum

    ''' <summary>
    ''' 簡易課税印刷種別
    ''' </summary>
    ''' <remarks></remarks>
    Private KaniKazeiMode As enumKaniKazeiMode = enumKaniKazeiMode.ServiceKubun

    ''' <summary>
    ''' Set up the owner-drawn month combo, then show the radio button for the current mode.
    ''' </summary>
    Private Sub FrmAlz_Tax_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '処理年月
        ComboBoxMonth.TabStop = False
        ' DropDownList keeps the value to one of the entries filled in by SetCmbMonth, so
        ' GetComboYearMonth always reads a listed month.
        ComboBoxMonth.DropDownStyle = ComboBoxStyle.DropDownList
        ' OwnerDrawFixed hands all item drawing to ComboBoxMonth_DrawItem; without it that handler
        ' is never called.
        ComboBoxMonth.DrawMode = DrawMode.OwnerDrawFixed
        ClassComboMonth.SetCmbMonth(ComboBoxMonth)
        ' With no entries, nothing is selected and SelectedIndex stays at -1; reading the month
        ' later then depends on what GetComboYearMonth does with no selection.
        If ComboBoxMonth.Items.Count > 0 Then
            ' Showing every entry at once means the list needs no scroll bar.
            ComboBoxMonth.MaxDropDownItems = ComboBoxMonth.Items.Count
            ComboBoxMonth.SelectedIndex = 0
        End If

        ' Setting Checked raises the radio button's CheckedChanged handler, which writes back the
        ' mode it already holds, so the field and the buttons begin in step.
        If Me.KaniKazeiMode = enumKaniKazeiMode.ServiceKubun Then
            Me.RadioButtonServiceKubun.Checked = True
        Else
            Me.RadioButtonKamoku.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Closes the form; nothing is saved from this screen.
    ''' </summary>
    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' 簡易課税印刷用集計テーブル作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetPrint_KaniKazeiIn(ByVal yyyymm As Integer) As ArrayList
        ' Reads per-account taxable income totals for the month yyyymm and returns them as an
        ' ArrayList of stKaniKazeiInput, sorted to suit the current mode. The current operating
        ' month is summed live from T_集計 plus M_科目金額; any other month is read from the H_残高
        ' snapshot rows for that year and month. Both queries select the same columns under the
        ' same aliases, so the reading loop below works with either recordset.
        Dim strSQL As New StringBuilder
        Dim rs As New ADODB.Recordset
        Dim KaniKazeiInp As stKaniKazeiInput
        Dim arrayListKani As New ArrayList()

        ' The current period is encoded the same way as yyyymm: OperateYear 2025 and OperateMonth
        ' 4 give 2025*100+4 = 202504, and only an exact match takes the live-tables branch.
        If (OperateYear * 100 + OperateMonth) = yyyymm Then
            '現在の繰越期だった場合
            strSQL = New StringBuilder
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  M_科目.固定コード,")
            strSQL.AppendLine("  M_科目.科目コード,")
            strSQL.AppendLine("  M_科目.科目名,")
            strSQL.AppendLine("  M_科目.事業区分,")
            strSQL.AppendLine("  M_施設経理区分.区分名,")
            ' Each column adds the T_集計 value and the M_科目金額 value, with IIF/ISNULL turning a
            ' missing value into 0 on each side; without this, an account that has no T_集計 row
            ' would sum to NULL and fail the Decimal conversion when it is read.
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_111), 0, T_集計.課税収入_111) + IIF(ISNULL(M_科目金額.課税収入_111), 0, M_科目金額.課税収入_111)) AS 課税_111,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_112), 0, T_集計.課税収入_112) + IIF(ISNULL(M_科目金額.課税収入_112), 0, M_科目金額.課税収入_112)) AS 課税_112,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_113), 0, T_集計.課税収入_113) + IIF(ISNULL(M_科目金額.課税収入_113), 0, M_科目金額.課税収入_113)) AS 課税_113,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_114), 0, T_集計.課税収入_114) + IIF(ISNULL(M_科目金額.課税収入_114), 0, M_科目金額.課税収入_114)) AS 課税_114,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_115), 0, T_集計.課税収入_115) + IIF(ISNULL(M_科目金額.課税収入_115), 0, M_科目金額.課税収入_115)) AS 課税_115,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_116), 0, T_集計.課税収入_116) + IIF(ISNULL(M_科目金額.課税収入_116), 0, M_科目金額.課税収入_116)) AS 課税_116,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1101), 0, T_集計.課税収入_1101) + IIF(ISNULL(M_科目金額.課税収入_1101), 0, M_科目金額.課税収入_1101)) AS 課税_1101,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1102), 0, T_集計.課税収入_1102) + IIF(ISNULL(M_科目金額.課税収入_1102), 0, M_科目金額.課税収入_1102)) AS 課税_1102,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1103), 0, T_集計.課税収入_1103) + IIF(ISNULL(M_科目金額.課税収入_1103), 0, M_科目金額.課税収入_1103)) AS 課税_1103,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1111), 0, T_集計.課税収入_1111) + IIF(ISNULL(M_科目金額.課税収入_1111), 0, M_科目金額.課税収入_1111)) AS 課税_1111,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1112), 0, T_集計.課税収入_1112) + IIF(ISNULL(M_科目金額.課税収入_1112), 0, M_科目金額.課税収入_1112)) AS 課税_1112,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1113), 0, T_集計.課税収入_1113) + IIF(ISNULL(M_科目金額.課税収入_1113), 0, M_科目金額.課税収入_1113)) AS 課税_1113,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1121), 0, T_集計.課税収入_1121) + IIF(ISNULL(M_科目金額.課税収入_1121), 0, M_科目金額.課税収入_1121)) AS 課税_1121,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1122), 0, T_集計.課税収入_1122) + IIF(ISNULL(M_科目金額.課税収入_1122), 0, M_科目金額.課税収入_1122)) AS 課税_1122,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1123), 0, T_集計.課税収入_1123) + IIF(ISNULL(M_科目金額.課税収入_1123), 0, M_科目金額.課税収入_1123)) AS 課税_1123,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1131), 0, T_集計.課税収入_1131) + IIF(ISNULL(M_科目金額.課税収入_1131), 0, M_科目金額.課税収入_1131)) AS 課税_1131,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1132), 0, T_集計.課税収入_1132) + IIF(ISNULL(M_科目金額.課税収入_1132), 0, M_科目金額.課税収入_1132)) AS 課税_1132,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1133), 0, T_集計.課税収入_1133) + IIF(ISNULL(M_科目金額.課税収入_1133), 0, M_科目金額.課税収入_1133)) AS 課税_1133,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1141), 0, T_集計.課税収入_1141) + IIF(ISNULL(M_科目金額.課税収入_1141), 0, M_科目金額.課税収入_1141)) AS 課税_1141,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1142), 0, T_集計.課税収入_1142) + IIF(ISNULL(M_科目金額.課税収入_1142), 0, M_科目金額.課税収入_1142)) AS 課税_1142,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1143), 0, T_集計.課税収入_1143) + IIF(ISNULL(M_科目金額.課税収入_1143), 0, M_科目金額.課税収入_1143)) AS 課税_1143,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1151), 0, T_集計.課税収入_1151) + IIF(ISNULL(M_科目金額.課税収入_1151), 0, M_科目金額.課税収入_1151)) AS 課税_1151,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1152), 0, T_集計.課税収入_1152) + IIF(ISNULL(M_科目金額.課税収入_1152), 0, M_科目金額.課税収入_1152)) AS 課税_1152,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1153), 0, T_集計.課税収入_1153) + IIF(ISNULL(M_科目金額.課税収入_1153), 0, M_科目金額.課税収入_1153)) AS 課税_1153,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1161), 0, T_集計.課税収入_1161) + IIF(ISNULL(M_科目金額.課税収入_1161), 0, M_科目金額.課税収入_1161)) AS 課税_1161,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1162), 0, T_集計.課税収入_1162) + IIF(ISNULL(M_科目金額.課税収入_1162), 0, M_科目金額.課税収入_1162)) AS 課税_1162,")
            strSQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1163), 0, T_集計.課税収入_1163) + IIF(ISNULL(M_科目金額.課税収入_1163), 0, M_科目金額.課税収入_1163)) AS 課税_1163")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  (M_科目")
            ' M_科目 is inner-joined to M_科目金額 on fixed code and division, so only accounts that
            ' have an amount row appear. T_集計 is left-joined on the same pair, so accounts that
            ' have no aggregate row still appear, with zeros from the IIF guards.
            strSQL.AppendLine("    INNER JOIN (M_科目金額")
            strSQL.AppendLine("    LEFT JOIN T_集計 ON (M_科目金額.事業区分 = T_集計.事業区分)")
            strSQL.AppendLine("      AND (M_科目金額.固定コード = T_集計.固定コード)) ON (M_科目.固定コード = M_科目金額.固定コード)")
            strSQL.AppendLine("      AND (M_科目.事業区分 = M_科目金額.事業区分))")
            ' The division name comes through a left join, so a division missing from M_施設経理区分
            ' yields NULL here, which reaches the list as an empty name.
            strSQL.AppendLine("    LEFT JOIN M_施設経理区分 ON M_科目.事業区分 = M_施設経理区分.Code")
            strSQL.AppendLine("WHERE")
            ' This filter on M_科目 is repeated word for word in the history query; change both
            ' together or the two periods will list different accounts.
            strSQL.AppendLine("  M_科目.収支集計先コード > 0")
            strSQL.AppendLine("  AND M_科目.使用 = True")
            strSQL.AppendLine("  AND M_科目.親レコード = False")
            strSQL.AppendLine("  AND M_科目.処理区分 = -1")
            strSQL.AppendLine("GROUP BY")
            strSQL.AppendLine("  M_科目.固定コード,")
            strSQL.AppendLine("  M_科目.科目コード,")
            strSQL.AppendLine("  M_科目.科目名,")
            strSQL.AppendLine("  M_科目.事業区分,")
            strSQL.AppendLine("  M_施設経理区分.区分名")
            strSQL.AppendLine("ORDER BY")
            ' The order is the grouping key for XLSPrint_KaniKazeiInput, which compares each
            ' record with the next one. Account mode needs equal fixed codes to sit next to each
            ' other, and division mode needs equal divisions next to each other.
            If Me.KaniKazeiMode = enumKaniKazeiMode.Kamoku Then
                strSQL.AppendLine("  M_科目.固定コード,")
                strSQL.AppendLine("  M_科目.事業区分")
            Else
                strSQL.AppendLine("  M_科目.事業区分,")
                strSQL.AppendLine("  M_科目.固定コード")
            End If

            rs = New ADODB.Recordset
            ' A client-side cursor is needed for the Optimize dynamic property set below, which
            ' asks ADO to build a local index on the field.
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs.Open(strSQL.ToString(), DB, _
                    ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            ' Only the fixed-code field gets the local index; the rows are then read strictly in
            ' order, one by one.
            rs.Fields("固定コード").Properties("Optimize").Value = True
        Else
            strSQL = New StringBuilder
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  M_科目.固定コード,")
            strSQL.AppendLine("  M_科目.科目コード,")
            strSQL.AppendLine("  M_科目.科目名,")
            strSQL.AppendLine("  M_科目.事業区分,")
            strSQL.AppendLine("  M_施設経理区分.区分名,")
            ' In the history table only one source exists, so each column is just its H_残高 value
            ' summed, with NULL counted as 0.
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_111) = TRUE, 0, H_残高.課税収入_111)) AS 課税_111,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_112) = TRUE, 0, H_残高.課税収入_112)) AS 課税_112,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_113) = TRUE, 0, H_残高.課税収入_113)) AS 課税_113,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_114) = TRUE, 0, H_残高.課税収入_114)) AS 課税_114,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_115) = TRUE, 0, H_残高.課税収入_115)) AS 課税_115,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_116) = TRUE, 0, H_残高.課税収入_116)) AS 課税_116,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1101) = TRUE, 0, H_残高.課税収入_1101)) AS 課税_1101,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1102) = TRUE, 0, H_残高.課税収入_1102)) AS 課税_1102,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1103) = TRUE, 0, H_残高.課税収入_1103)) AS 課税_1103,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1111) = TRUE, 0, H_残高.課税収入_1111)) AS 課税_1111,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1112) = TRUE, 0, H_残高.課税収入_1112)) AS 課税_1112,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1113) = TRUE, 0, H_残高.課税収入_1113)) AS 課税_1113,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1121) = TRUE, 0, H_残高.課税収入_1121)) AS 課税_1121,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1122) = TRUE, 0, H_残高.課税収入_1122)) AS 課税_1122,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1123) = TRUE, 0, H_残高.課税収入_1123)) AS 課税_1123,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1131) = TRUE, 0, H_残高.課税収入_1131)) AS 課税_1131,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1132) = TRUE, 0, H_残高.課税収入_1132)) AS 課税_1132,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1133) = TRUE, 0, H_残高.課税収入_1133)) AS 課税_1133,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1141) = TRUE, 0, H_残高.課税収入_1141)) AS 課税_1141,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1142) = TRUE, 0, H_残高.課税収入_1142)) AS 課税_1142,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1143) = TRUE, 0, H_残高.課税収入_1143)) AS 課税_1143,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1151) = TRUE, 0, H_残高.課税収入_1151)) AS 課税_1151,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1152) = TRUE, 0, H_残高.課税収入_1152)) AS 課税_1152,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1153) = TRUE, 0, H_残高.課税収入_1153)) AS 課税_1153,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1161) = TRUE, 0, H_残高.課税収入_1161)) AS 課税_1161,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1162) = TRUE, 0, H_残高.課税収入_1162)) AS 課税_1162,")
            strSQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1163) = TRUE, 0, H_残高.課税収入_1163)) AS 課税_1163")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  (M_科目")
            ' The account table drives the join, and the left join keeps accounts even where the
            ' history table has no rows for them.
            strSQL.AppendLine("    LEFT JOIN H_残高 ON (M_科目.事業区分 = H_残高.事業区分) AND (M_科目.固定コード = H_残高.固定コード))")
            strSQL.AppendLine("    LEFT JOIN M_施設経理区分 ON M_科目.事業区分 = M_施設経理区分.Code")
            strSQL.AppendLine("WHERE")
            ' Year and month are split from yyyymm: 202503 gives Year = 2025 and Month = 3. They
            ' are integers, so they are concatenated without quotes. Because this condition tests
            ' H_残高 columns, accounts with no history row for that month drop out of the result
            ' despite the left join.
            strSQL.AppendLine("  (H_残高.Year = " & (yyyymm \ 100).ToString & " AND H_残高.Month =" & (yyyymm Mod 100).ToString & ")")
            strSQL.AppendLine("  AND M_科目.収支集計先コード > 0")
            strSQL.AppendLine("  AND M_科目.使用 = True")
            strSQL.AppendLine("  AND M_科目.親レコード = False")
            strSQL.AppendLine("  AND M_科目.処理区分 = -1")
            strSQL.AppendLine("GROUP BY")
            strSQL.AppendLine("  M_科目.固定コード,")
            strSQL.AppendLine("  M_科目.科目コード,")
            strSQL.AppendLine("  M_科目.科目名,")
            strSQL.AppendLine("  M_科目.事業区分,")
            strSQL.AppendLine("  M_施設経理区分.区分名")
            strSQL.AppendLine("ORDER BY")
            ' Same ordering rule as the current-period query, so both branches feed the layout the
            ' same grouping.
            If Me.KaniKazeiMode = enumKaniKazeiMode.Kamoku Then
                strSQL.AppendLine("  M_科目.固定コード,")
                strSQL.AppendLine("  M_科目.事業区分")
            Else
                strSQL.AppendLine("  M_科目.事業区分,")
                strSQL.AppendLine("  M_科目.固定コード")
            End If

            rs = New ADODB.Recordset
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs.Open(strSQL.ToString(), DB, _
                    ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            rs.Fields("固定コード").Properties("Optimize").Value = True
        End If

        ' ClassKamokuYosan is built here only to supply a Count for the progress bar's maximum.
        Dim _ClassKamokuYosan As ClassKamokuYosan

        Try
            _ClassKamokuYosan = New ClassKamokuYosan(BusinessType, False)

            Dim Count As Integer = 0
            ' DoEvents lets the label and cursor repaint before the loop takes the UI thread.
            Me.lblNowCalcu.Text = " 印刷データ作成中．．．"
            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor
            Me.ProgressBar1.Minimum = 0
            Me.ProgressBar1.Maximum = _ClassKamokuYosan.Count
            Me.ProgressBar1.Value = 0
            ' Each recordset row becomes one stKaniKazeiInput. The numeric fields are read with
            ' CInt and CType, which would throw on a NULL, but the SQL has already replaced NULL
            ' amounts with 0.
            Do Until rs.EOF
                KaniKazeiInp = New stKaniKazeiInput
                KaniKazeiInp.KoteiCode = CInt(rs.Fields("固定コード").Value)
                KaniKazeiInp.KamokuCode = CInt(rs.Fields("科目コード").Value)
                KaniKazeiInp.KamokuName = rs.Fields("科目名").Value.ToString

                ' Column 111 and column 1111 are both folded into the Zei_8 part of the first
                ' category. Example: 課税_111 = 1,000 and 課税_1111 = 500 give kazei111_10.Zei_8 =
                ' 1,500. Columns 1112 and 1113 go unchanged into Zei_10 and Zei_K8.
                KaniKazeiInp.kazei111_10.Zei_8 = CType(rs.Fields("課税_111").Value, Decimal) _
                        + CType(rs.Fields("課税_1111").Value, Decimal)
                KaniKazeiInp.kazei111_10.Zei_10 = CType(rs.Fields("課税_1112").Value, Decimal)
                KaniKazeiInp.kazei111_10.Zei_K8 = CType(rs.Fields("課税_1113").Value, Decimal)

                ' The same mapping is repeated for categories 112 through 116: the base column
                ' plus its xx1 column go into Zei_8, the xx2 column into Zei_10 and the xx3 column
                ' into Zei_K8.
                KaniKazeiInp.kazei112_10.Zei_8 = CType(rs.Fields("課税_112").Value, Decimal) _
                        + CType(rs.Fields("課税_1121").Value, Decimal)
                KaniKazeiInp.kazei112_10.Zei_10 = CType(rs.Fields("課税_1122").Value, Decimal)
                KaniKazeiInp.kazei112_10.Zei_K8 = CType(rs.Fields("課税_1123").Value, Decimal)

                KaniKazeiInp.kazei113_10.Zei_8 = CType(rs.Fields("課税_113").Value, Decimal) _
                        + CType(rs.Fields("課税_1131").Value, Decimal)
                KaniKazeiInp.kazei113_10.Zei_10 = CType(rs.Fields("課税_1132").Value, Decimal)
                KaniKazeiInp.kazei113_10.Zei_K8 = CType(rs.Fields("課税_1133").Value, Decimal)

                KaniKazeiInp.kazei114_10.Zei_8 = CType(rs.Fields("課税_114").Value, Decimal) _
                        + CType(rs.Fields("課税_1141").Value, Decimal)
                KaniKazeiInp.kazei114_10.Zei_10 = CType(rs.Fields("課税_1142").Value, Decimal)
                KaniKazeiInp.kazei114_10.Zei_K8 = CType(rs.Fields("課税_1143").Value, Decimal)

                KaniKazeiInp.kazei115_10.Zei_8 = CType(rs.Fields("課税_115").Value, Decimal) _
                        + CType(rs.Fields("課税_1151").Value, Decimal)
                KaniKazeiInp.kazei115_10.Zei_10 = CType(rs.Fields("課税_1152").Value, Decimal)
                KaniKazeiInp.kazei115_10.Zei_K8 = CType(rs.Fields("課税_1153").Value, Decimal)

                KaniKazeiInp.kazei116_10.Zei_8 = CType(rs.Fields("課税_116").Value, Decimal) _
                        + CType(rs.Fields("課税_1161").Value, Decimal)
                KaniKazeiInp.kazei116_10.Zei_10 = CType(rs.Fields("課税_1162").Value, Decimal)
                KaniKazeiInp.kazei116_10.Zei_K8 = CType(rs.Fields("課税_1163").Value, Decimal)

                ' Division ID and name are copied into the record because the layout uses them
                ' both for grouping and for labels.
                KaniKazeiInp.ServiceKubunID = CInt(rs.Fields("事業区分").Value)
                ' A NULL from the left join on M_施設経理区分 becomes an empty string through ToString,
                ' not an exception.
                KaniKazeiInp.ServiceKubunName = rs.Fields("区分名").Value.ToString

                ' Adding the structure to the ArrayList boxes a copy of it, so creating a new
                ' instance on each pass keeps the records apart.
                arrayListKani.Add(KaniKazeiInp)
                rs.MoveNext()
            Loop
            If Me.ProgressBar1.Value < Me.ProgressBar1.Maximum Then Me.ProgressBar1.Value += 1
        Finally
            ' The Finally block closes the recordset even when a field conversion throws, and that
            ' exception still reaches the caller.
            rs.Close()
        End Try
        ' The bar is forced to full once the loop has finished, whatever count it reached.
        Me.ProgressBar1.Value = Me.ProgressBar1.Maximum
        Return arrayListKani
    End Function

    ''' <summary>
    ''' プレビューデータ作成
    ''' </summary>
    Private Sub comPrintTaisyaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPrintTaisyaku.Click
        '科目印刷
        Dim arrayListK As ArrayList
        ' Print handler: reads the selected month as year*100+month, builds the data list, and
        ' passes both to the layout routine, which opens the preview.
        Dim yyyymm As Integer

        ' Later code splits this value with \ 100 for the year and Mod 100 for the month, so it
        ' must be in year*100+month form, for example 202503.
        yyyymm = ClassComboMonth.GetComboYearMonth(Me.ComboBoxMonth)

        ' The list returned here is changed by the print routine, which removes records that fail
        ' CheckKaniKazeiKeijou.
        arrayListK = SetPrint_KaniKazeiIn(yyyymm)
        XLSPrint_KaniKazeiInput(arrayListK, yyyymm)
    End Sub

    '次ページ
    Private Function NextPage_KaniKazeiInput(ByRef yyyymm As Integer) As _
            AdvanceSoftware.VBReport7.ErrorNo
        ' Starts a new report page from the sheet that matches the mode, then fills the facility
        ' name, the period text and the footer. It returns the report's ErrorNo, which callers
        ' treat as a failure whenever it is not zero. It is called once before the first row and
        ' again at every page break, so each page carries the same header.
        Dim days As Integer
        Dim strTitleDate As String
        Dim yengou As Integer, nendo As Integer
        Dim strNendo As String = "", strMonthEnd As String

        '各帳票の初期処理
        If Me.KaniKazeiMode = enumKaniKazeiMode.Kamoku Then
            ' Each mode has its own template sheet. Whichever is used, the output sheet is renamed
            ' to the common name on the next line.
            XlsReport.Page.Start("簡易課税収入分類表（科目）", "1")
        Else
            XlsReport.Page.Start("簡易課税収入分類表（事業）8", "1")
        End If
        XlsReport.SheetName = "簡易課税収入分類表"

        '現在年
        If OperateMonth < Month(FirstDay) Then
            yengou = OperateYear - 1
        Else
            yengou = OperateYear
        End If

        XlsReport.Cell("**施設名").Value = GetShisetuName()

        ' The fiscal year starts in April here: January to March belong to the previous year.
        ' Example: 202502 gives nendo 2024, and 202510 gives nendo 2025.
        nendo = yyyymm \ 100
        If (yyyymm Mod 100) >= 1 AndAlso (yyyymm Mod 100) <= 3 Then
            nendo = nendo - 1
        End If

        ' The start label is the fiscal year's April 1 date converted by SeirekiToWarekiYear, with
        ' any 度 characters trimmed from both ends.
        strNendo = SeirekiToWarekiYear(CDate(nendo.ToString & "/4/1")).Trim("度"c)
        ' When ReportYear is 1, the converted label is replaced by a plain western year such as
        ' "2024年".
        If ReportYear = 1 Then
            strNendo = VB6.Format(nendo.ToString & "/4/1", "yyyy年")
        End If

        ' days is the last day of the selected month, for example 28 for 202502 or 31 for 202503,
        ' and it is used for the end date.
        days = System.DateTime.DaysInMonth(yyyymm \ 100, yyyymm Mod 100)
        ' The end label uses the selected month's last date, not the fiscal year, so a month from
        ' January to March shows the next calendar year.
        strMonthEnd = SeirekiToWarekiYear(CDate((yyyymm \ 100).ToString & "/" & (yyyymm Mod 100).ToString & "/" & days.ToString)).Trim("度"c)
        If ReportYear = 1 Then
            strMonthEnd = (yyyymm \ 100).ToString & "年"
        End If

        ' Example with ReportYear = 1, yyyymm = 202502 and FirstDay on April 1: "2024年04月01日 ～
        ' 2025年02月28日". The start month and day come from FirstDay, but the start year comes from
        ' nendo.
        XlsReport.Cell("**期間").Value = strNendo & FirstDay.Month.ToString.PadLeft(2, "0"c) & "月" & FirstDay.Day.ToString.PadLeft(2, "0"c) & "日" & " ～ " & strMonthEnd & (yyyymm Mod 100).ToString.PadLeft(2, "0"c) & "月" & days.ToString.PadLeft(2, "0"c) & "日"

        '罫線施設名印の場合
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        ' The footer uses Excel header/footer codes: empty left part, "page / total pages" in the
        ' centre and the print date on the right, all in MS Gothic at 9 points.
        Return XlsReport.ErrorNo
    End Function
    ''' <summary>
    ''' プレビュー表示
    ''' </summary>
    Private Sub XLSPrint_KaniKazeiInput(ByVal PrintList As ArrayList, ByVal yyyymm As Integer)
        ' Lays out the filtered list on the template, 51 rows per page, writing detail rows, a
        ' subtotal row at each group end and a grand-total row, then shows the result in a modal
        ' preview window. int3 is the row index within the current page. SubSyouhizei1-6 hold the
        ' running subtotal of each category for the current group, and GokeiSyouhizei1-6 hold the
        ' whole-report totals.
        Dim KaniKazeiInp As stKaniKazeiInput
        Dim int3 As Integer 'カウント
        Dim max_shouhi As Decimal '消費税計
        Dim gokei_shouhi As Decimal '消費税合計
        '小計
        Dim SubSyouhizei1 As stSyouhizei = New stSyouhizei
        Dim SubSyouhizei2 As stSyouhizei = New stSyouhizei
        Dim SubSyouhizei3 As stSyouhizei = New stSyouhizei
        Dim SubSyouhizei4 As stSyouhizei = New stSyouhizei
        Dim SubSyouhizei5 As stSyouhizei = New stSyouhizei
        Dim SubSyouhizei6 As stSyouhizei = New stSyouhizei
        '合計
        Dim GokeiSyouhizei1 As stSyouhizei = New stSyouhizei
        Dim GokeiSyouhizei2 As stSyouhizei = New stSyouhizei
        Dim GokeiSyouhizei3 As stSyouhizei = New stSyouhizei
        Dim GokeiSyouhizei4 As stSyouhizei = New stSyouhizei
        Dim GokeiSyouhizei5 As stSyouhizei = New stSyouhizei
        Dim GokeiSyouhizei6 As stSyouhizei = New stSyouhizei
        Dim mode As Integer
        Dim OldServiceName As String

        max_shouhi = 0
        gokei_shouhi = 0

        OldServiceName = ""
        int3 = 0
        ' mode is the number of rows per page: row indexes 0 to 50 are used, and when int3 reaches
        ' 51 the page is closed and a new one is started.
        mode = 51

        Me.lblNowCalcu.Text = " 簡易課税収入分類表 印刷中．．．"
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor
        ' The bar's maximum is set before filtering, and it is advanced once per remaining record.
        Me.ProgressBar1.Maximum = PrintList.Count
        Me.ProgressBar1.Value = 0

        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        ' The template workbook is read from the P_XLT folder under the application's own
        ' directory.
        XlsReport.FileName = My.Application.Info.DirectoryPath + "\\P_XLT\消費税分類表.XLS"

        _viewerControl = New PPLib.frmPreview
        _viewerControl.WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        ' yyyymm / 100 is floating-point division, so 202503 gives 2025.03, which CInt rounds to
        ' 2025. The month part can never reach .5, so the year is never rounded up.
        _viewerControl.DocumentTitle = CInt(yyyymm / 100) & "年" & (yyyymm Mod 100) & "月  課税収入内訳表"

        XlsReport.Report.Start()
        XlsReport.Report.File()

        ' The first page is opened before any rows are written. If it fails, the error is shown
        ' and the routine returns without showing the preview.
        If Me.NextPage_KaniKazeiInput(yyyymm) <> 0 Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return
        End If
        Try
            ' The removal loop runs from the end so that RemoveAt only shifts items that have
            ' already been checked. With 5 items, removing index 3 moves index 4 down to 3, which
            ' was already visited.
            For ii As Integer = PrintList.Count - 1 To 0 Step -1
                Dim wK As stKaniKazeiInput
                wK = CType(PrintList.Item(ii), stKaniKazeiInput)
                If CheckKaniKazeiKeijou(wK) = False Then
                    PrintList.RemoveAt(ii)
                End If
            Next ii
            ' These start at -1. The int3 > 0 test below already stops the first row of each page
            ' from being treated as a repeat of the row above.
            Dim OldServiceID As Integer = -1
            Dim oldKamokuCode As Integer = -1
            Dim lastServiceID As Integer = -1
            ' After filtering, the grouping test at the end of each pass looks at item ii + 1, so
            ' consecutive records must still be in the query's sort order.
            For ii As Integer = 0 To PrintList.Count - 1
                KaniKazeiInp = CType(PrintList.Item(ii), stKaniKazeiInput)
                ' An exception while writing one record is written to the console, and the loop
                ' moves on to the next record, so a bad record leaves a gap instead of stopping
                ' the report.
                Try
                    If CheckKaniKazeiKeijou(KaniKazeiInp) Then

                        ' In division mode, a row that continues the same division blanks its
                        ' division cell and clears that cell's top and bottom border, so the group
                        ' reads as one block. The first row of each page (int3 = 0) always repeats
                        ' the name.
                        If Me.KaniKazeiMode = enumKaniKazeiMode.ServiceKubun Then
                            If int3 > 0 AndAlso OldServiceID = KaniKazeiInp.ServiceKubunID Then
                                XlsReport.Cell("**サービス区分", 0, int3).Attr.LineTop(CType(0, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
                                XlsReport.Cell("**サービス区分", 0, int3).Attr.LineBottom(CType(0, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
                                XlsReport.Cell("**サービス区分", 0, int3).Value = ""
                            Else
                                XlsReport.Cell("**サービス区分", 0, int3).Value = KaniKazeiInp.ServiceKubunName
                            End If

                        ElseIf int3 > 0 AndAlso oldKamokuCode = KaniKazeiInp.KoteiCode Then
                            XlsReport.Cell("**科目名", 0, int3).Value = ""
                        Else
                            XlsReport.Cell("**科目名", 0, int3).Value = KaniKazeiInp.KamokuName
                        End If

                        ' These are updated only after the comparisons above, so they hold the
                        ' record just written. The group-end test below compares them with the
                        ' next record.
                        OldServiceID = KaniKazeiInp.ServiceKubunID
                        oldKamokuCode = KaniKazeiInp.KoteiCode

                        ' The other label column is filled on every row: the indented account name
                        ' through ClassKamoku.SpaceKamokuName in division mode, or the division
                        ' name in account mode.
                        If Me.KaniKazeiMode = enumKaniKazeiMode.ServiceKubun Then
                            XlsReport.Cell("**科目名", 0, int3).Value = ClassKamoku.SpaceKamokuName(KaniKazeiInp.KamokuType, KaniKazeiInp.KamokuName)
                        Else
                            XlsReport.Cell("**サービス区分", 0, int3).Value = KaniKazeiInp.ServiceKubunName
                        End If

                        ' Amount cells are written only when the value is not zero, so zero
                        ' amounts stay blank. The format is set just before each value so the
                        ' number shows with thousands separators.
                        If KaniKazeiInp.KoteiCode > 0 Then
                            If KaniKazeiInp.kazei111_10.Zei_8 <> 0 Then
                                XlsReport.Cell("**第1種_8", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第1種_8", 0, int3).Value = KaniKazeiInp.kazei111_10.Zei_8
                            End If
                            If KaniKazeiInp.kazei111_10.Zei_10 <> 0 Then
                                XlsReport.Cell("**第1種_10", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第1種_10", 0, int3).Value = KaniKazeiInp.kazei111_10.Zei_10
                            End If
                            If KaniKazeiInp.kazei111_10.Zei_K8 <> 0 Then
                                XlsReport.Cell("**第1種_K8", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第1種_K8", 0, int3).Value = KaniKazeiInp.kazei111_10.Zei_K8
                            End If

                            If KaniKazeiInp.kazei112_10.Zei_8 <> 0 Then
                                XlsReport.Cell("**第2種_8", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第2種_8", 0, int3).Value = KaniKazeiInp.kazei112_10.Zei_8
                            End If
                            If KaniKazeiInp.kazei112_10.Zei_10 <> 0 Then
                                XlsReport.Cell("**第2種_10", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第2種_10", 0, int3).Value = KaniKazeiInp.kazei112_10.Zei_10
                            End If
                            If KaniKazeiInp.kazei112_10.Zei_K8 <> 0 Then
                                XlsReport.Cell("**第2種_K8", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第2種_K8", 0, int3).Value = KaniKazeiInp.kazei112_10.Zei_K8
                            End If

                            If KaniKazeiInp.kazei113_10.Zei_8 <> 0 Then
                                XlsReport.Cell("**第3種_8", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第3種_8", 0, int3).Value = KaniKazeiInp.kazei113_10.Zei_8
                            End If
                            If KaniKazeiInp.kazei113_10.Zei_10 <> 0 Then
                                XlsReport.Cell("**第3種_10", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第3種_10", 0, int3).Value = KaniKazeiInp.kazei113_10.Zei_10
                            End If
                            If KaniKazeiInp.kazei113_10.Zei_K8 <> 0 Then
                                XlsReport.Cell("**第3種_K8", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第3種_K8", 0, int3).Value = KaniKazeiInp.kazei113_10.Zei_K8
                            End If

                            If KaniKazeiInp.kazei114_10.Zei_8 <> 0 Then
                                XlsReport.Cell("**第4種_8", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第4種_8", 0, int3).Value = KaniKazeiInp.kazei114_10.Zei_8
                            End If
                            If KaniKazeiInp.kazei114_10.Zei_10 <> 0 Then
                                XlsReport.Cell("**第4種_10", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第4種_10", 0, int3).Value = KaniKazeiInp.kazei114_10.Zei_10
                            End If
                            If KaniKazeiInp.kazei114_10.Zei_K8 <> 0 Then
                                XlsReport.Cell("**第4種_K8", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第4種_K8", 0, int3).Value = KaniKazeiInp.kazei114_10.Zei_K8
                            End If

                            If KaniKazeiInp.kazei115_10.Zei_8 <> 0 Then
                                XlsReport.Cell("**第5種_8", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第5種_8", 0, int3).Value = KaniKazeiInp.kazei115_10.Zei_8
                            End If
                            If KaniKazeiInp.kazei115_10.Zei_10 <> 0 Then
                                XlsReport.Cell("**第5種_10", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第5種_10", 0, int3).Value = KaniKazeiInp.kazei115_10.Zei_10
                            End If
                            If KaniKazeiInp.kazei115_10.Zei_K8 <> 0 Then
                                XlsReport.Cell("**第5種_K8", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第5種_K8", 0, int3).Value = KaniKazeiInp.kazei115_10.Zei_K8
                            End If

                            If KaniKazeiInp.kazei116_10.Zei_8 <> 0 Then
                                XlsReport.Cell("**第6種_8", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第6種_8", 0, int3).Value = KaniKazeiInp.kazei116_10.Zei_8
                            End If
                            If KaniKazeiInp.kazei116_10.Zei_10 <> 0 Then
                                XlsReport.Cell("**第6種_10", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第6種_10", 0, int3).Value = KaniKazeiInp.kazei116_10.Zei_10
                            End If
                            If KaniKazeiInp.kazei116_10.Zei_K8 <> 0 Then
                                XlsReport.Cell("**第6種_K8", 0, int3).Attr.Format = "#,##0"
                                XlsReport.Cell("**第6種_K8", 0, int3).Value = KaniKazeiInp.kazei116_10.Zei_K8
                            End If

                            lastServiceID = KaniKazeiInp.ServiceKubunID

                        End If

                        ' This running sum adds the Kazei and kazei111-116 fields along with the
                        ' Zei_10 and Zei_K8 parts.
                        max_shouhi = max_shouhi _
                            + KaniKazeiInp.Kazei + KaniKazeiInp.kazei111 + KaniKazeiInp.kazei112 _
                            + KaniKazeiInp.kazei113 + KaniKazeiInp.kazei114 + KaniKazeiInp.kazei115 _
                            + KaniKazeiInp.kazei116 _
                            + KaniKazeiInp.kazei111_10.Zei_10 + KaniKazeiInp.kazei111_10.Zei_K8 _
                            + KaniKazeiInp.kazei112_10.Zei_10 + KaniKazeiInp.kazei112_10.Zei_K8 _
                            + KaniKazeiInp.kazei113_10.Zei_10 + KaniKazeiInp.kazei113_10.Zei_K8 _
                            + KaniKazeiInp.kazei114_10.Zei_10 + KaniKazeiInp.kazei114_10.Zei_K8 _
                            + KaniKazeiInp.kazei115_10.Zei_10 + KaniKazeiInp.kazei115_10.Zei_K8 _
                            + KaniKazeiInp.kazei116_10.Zei_10 + KaniKazeiInp.kazei116_10.Zei_K8

                        ' Subtotals build up per category until the group ends, where they are
                        ' printed and reset.
                        SubSyouhizei1.Zei_8 = SubSyouhizei1.Zei_8 + KaniKazeiInp.kazei111_10.Zei_8
                        SubSyouhizei1.Zei_10 = SubSyouhizei1.Zei_10 + KaniKazeiInp.kazei111_10.Zei_10
                        SubSyouhizei1.Zei_K8 = SubSyouhizei1.Zei_K8 + KaniKazeiInp.kazei111_10.Zei_K8

                        SubSyouhizei2.Zei_8 = SubSyouhizei2.Zei_8 + KaniKazeiInp.kazei112_10.Zei_8
                        SubSyouhizei2.Zei_10 = SubSyouhizei2.Zei_10 + KaniKazeiInp.kazei112_10.Zei_10
                        SubSyouhizei2.Zei_K8 = SubSyouhizei2.Zei_K8 + KaniKazeiInp.kazei112_10.Zei_K8

                        SubSyouhizei3.Zei_8 = SubSyouhizei3.Zei_8 + KaniKazeiInp.kazei113_10.Zei_8
                        SubSyouhizei3.Zei_10 = SubSyouhizei3.Zei_10 + KaniKazeiInp.kazei113_10.Zei_10
                        SubSyouhizei3.Zei_K8 = SubSyouhizei3.Zei_K8 + KaniKazeiInp.kazei113_10.Zei_K8

                        SubSyouhizei4.Zei_8 = SubSyouhizei4.Zei_8 + KaniKazeiInp.kazei114_10.Zei_8
                        SubSyouhizei4.Zei_10 = SubSyouhizei4.Zei_10 + KaniKazeiInp.kazei114_10.Zei_10
                        SubSyouhizei4.Zei_K8 = SubSyouhizei4.Zei_K8 + KaniKazeiInp.kazei114_10.Zei_K8

                        SubSyouhizei5.Zei_8 = SubSyouhizei5.Zei_8 + KaniKazeiInp.kazei115_10.Zei_8
                        SubSyouhizei5.Zei_10 = SubSyouhizei5.Zei_10 + KaniKazeiInp.kazei115_10.Zei_10
                        SubSyouhizei5.Zei_K8 = SubSyouhizei5.Zei_K8 + KaniKazeiInp.kazei115_10.Zei_K8

                        SubSyouhizei6.Zei_8 = SubSyouhizei6.Zei_8 + KaniKazeiInp.kazei116_10.Zei_8
                        SubSyouhizei6.Zei_10 = SubSyouhizei6.Zei_10 + KaniKazeiInp.kazei116_10.Zei_10
                        SubSyouhizei6.Zei_K8 = SubSyouhizei6.Zei_K8 + KaniKazeiInp.kazei116_10.Zei_K8

                        ' The grand sum counts all three parts of each category, Zei_8 included,
                        ' plus the Kazei and kazei111-116 fields.
                        gokei_shouhi = gokei_shouhi _
                            + KaniKazeiInp.Kazei + KaniKazeiInp.kazei111 + KaniKazeiInp.kazei112 _
                            + KaniKazeiInp.kazei113 + KaniKazeiInp.kazei114 + KaniKazeiInp.kazei115 _
                            + KaniKazeiInp.kazei116 _
                            + KaniKazeiInp.kazei111_10.Zei_8 _
                            + KaniKazeiInp.kazei111_10.Zei_10 + KaniKazeiInp.kazei111_10.Zei_K8 _
                            + KaniKazeiInp.kazei112_10.Zei_8 _
                            + KaniKazeiInp.kazei112_10.Zei_10 + KaniKazeiInp.kazei112_10.Zei_K8 _
                            + KaniKazeiInp.kazei113_10.Zei_8 _
                            + KaniKazeiInp.kazei113_10.Zei_10 + KaniKazeiInp.kazei113_10.Zei_K8 _
                            + KaniKazeiInp.kazei114_10.Zei_8 _
                            + KaniKazeiInp.kazei114_10.Zei_10 + KaniKazeiInp.kazei114_10.Zei_K8 _
                            + KaniKazeiInp.kazei115_10.Zei_8 _
                            + KaniKazeiInp.kazei115_10.Zei_10 + KaniKazeiInp.kazei115_10.Zei_K8 _
                            + KaniKazeiInp.kazei116_10.Zei_8 _
                            + KaniKazeiInp.kazei116_10.Zei_10 + KaniKazeiInp.kazei116_10.Zei_K8

                        ' The grand totals are never reset; they are printed once in the total
                        ' row.
                        GokeiSyouhizei1.Zei_8 = GokeiSyouhizei1.Zei_8 + KaniKazeiInp.kazei111_10.Zei_8
                        GokeiSyouhizei1.Zei_10 = GokeiSyouhizei1.Zei_10 + KaniKazeiInp.kazei111_10.Zei_10
                        GokeiSyouhizei1.Zei_K8 = GokeiSyouhizei1.Zei_K8 + KaniKazeiInp.kazei111_10.Zei_K8

                        GokeiSyouhizei2.Zei_8 = GokeiSyouhizei2.Zei_8 + KaniKazeiInp.kazei112_10.Zei_8
                        GokeiSyouhizei2.Zei_10 = GokeiSyouhizei2.Zei_10 + KaniKazeiInp.kazei112_10.Zei_10
                        GokeiSyouhizei2.Zei_K8 = GokeiSyouhizei2.Zei_K8 + KaniKazeiInp.kazei112_10.Zei_K8

                        GokeiSyouhizei3.Zei_8 = GokeiSyouhizei3.Zei_8 + KaniKazeiInp.kazei113_10.Zei_8
                        GokeiSyouhizei3.Zei_10 = GokeiSyouhizei3.Zei_10 + KaniKazeiInp.kazei113_10.Zei_10
                        GokeiSyouhizei3.Zei_K8 = GokeiSyouhizei3.Zei_K8 + KaniKazeiInp.kazei113_10.Zei_K8

                        GokeiSyouhizei4.Zei_8 = GokeiSyouhizei4.Zei_8 + KaniKazeiInp.kazei114_10.Zei_8
                        GokeiSyouhizei4.Zei_10 = GokeiSyouhizei4.Zei_10 + KaniKazeiInp.kazei114_10.Zei_10
                        GokeiSyouhizei4.Zei_K8 = GokeiSyouhizei4.Zei_K8 + KaniKazeiInp.kazei114_10.Zei_K8

                        GokeiSyouhizei5.Zei_8 = GokeiSyouhizei5.Zei_8 + KaniKazeiInp.kazei115_10.Zei_8
                        GokeiSyouhizei5.Zei_10 = GokeiSyouhizei5.Zei_10 + KaniKazeiInp.kazei115_10.Zei_10
                        GokeiSyouhizei5.Zei_K8 = GokeiSyouhizei5.Zei_K8 + KaniKazeiInp.kazei115_10.Zei_K8

                        GokeiSyouhizei6.Zei_8 = GokeiSyouhizei6.Zei_8 + KaniKazeiInp.kazei116_10.Zei_8
                        GokeiSyouhizei6.Zei_10 = GokeiSyouhizei6.Zei_10 + KaniKazeiInp.kazei116_10.Zei_10
                        GokeiSyouhizei6.Zei_K8 = GokeiSyouhizei6.Zei_K8 + KaniKazeiInp.kazei116_10.Zei_K8

                        ' The next row index. Example: after row 50, int3 becomes 51, which is
                        ' greater than mode - 1 = 50, so the page is closed and the next one
                        ' starts at row 0.
                        int3 = int3 + 1
                        If int3 > mode - 1 Then
                            int3 = 0
                            XlsReport.Page.End()
                            ' If the new page fails to open, the Return still runs the outer
                            ' Finally, which writes the total row. The page end, report end and
                            ' preview that follow End Try are skipped.
                            If Me.NextPage_KaniKazeiInput(yyyymm) <> 0 Then
                                MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                Return
                            End If
                        End If
                    End If

                    ' AndAlso binds tighter than OrElse, so this reads "last record, or NOT
                    ' (division mode and the next record has the same division, or account mode
                    ' and the next record has the same fixed code)". Example in division mode with
                    ' divisions 1, 1, 2: subtotals are written after the second record and after
                    ' the third.
                    If (ii + 1) >= PrintList.Count _
                        OrElse Not (Me.KaniKazeiMode = enumKaniKazeiMode.ServiceKubun _
                            AndAlso OldServiceID = CType(PrintList.Item(ii + 1), stKaniKazeiInput).ServiceKubunID _
                            OrElse Me.KaniKazeiMode = enumKaniKazeiMode.Kamoku _
                            AndAlso oldKamokuCode = CType(PrintList.Item(ii + 1), stKaniKazeiInput).KoteiCode) Then

                        ' The subtotal label reuses the account name or the division name of the
                        ' group's last record, which is the group's name because all of the
                        ' group's records share it.
                        If Me.KaniKazeiMode = enumKaniKazeiMode.ServiceKubun Then
                            XlsReport.Cell("**科目名", 0, int3).Value = "小計 " + KaniKazeiInp.ServiceKubunName
                        Else
                            XlsReport.Cell("**科目名", 0, int3).Value = "小計 " + KaniKazeiInp.KamokuName
                        End If

                        If SubSyouhizei1.Zei_8 <> 0 Then
                            XlsReport.Cell("**第1種_8", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第1種_8", 0, int3).Value = SubSyouhizei1.Zei_8
                        End If
                        If SubSyouhizei1.Zei_10 <> 0 Then
                            XlsReport.Cell("**第1種_10", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第1種_10", 0, int3).Value = SubSyouhizei1.Zei_10
                        End If
                        If SubSyouhizei1.Zei_K8 <> 0 Then
                            XlsReport.Cell("**第1種_K8", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第1種_K8", 0, int3).Value = SubSyouhizei1.Zei_K8
                        End If

                        If SubSyouhizei2.Zei_8 <> 0 Then
                            XlsReport.Cell("**第2種_8", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第2種_8", 0, int3).Value = SubSyouhizei2.Zei_8
                        End If
                        If SubSyouhizei2.Zei_10 <> 0 Then
                            XlsReport.Cell("**第2種_10", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第2種_10", 0, int3).Value = SubSyouhizei2.Zei_10
                        End If
                        If SubSyouhizei2.Zei_K8 <> 0 Then
                            XlsReport.Cell("**第2種_K8", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第2種_K8", 0, int3).Value = SubSyouhizei2.Zei_K8
                        End If
                        If SubSyouhizei3.Zei_8 <> 0 Then
                            XlsReport.Cell("**第3種_8", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第3種_8", 0, int3).Value = SubSyouhizei3.Zei_8
                        End If
                        If SubSyouhizei3.Zei_10 <> 0 Then
                            XlsReport.Cell("**第3種_10", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第3種_10", 0, int3).Value = SubSyouhizei3.Zei_10
                        End If
                        If SubSyouhizei3.Zei_K8 <> 0 Then
                            XlsReport.Cell("**第3種_K8", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第3種_K8", 0, int3).Value = SubSyouhizei3.Zei_K8
                        End If
                        If SubSyouhizei4.Zei_8 <> 0 Then
                            XlsReport.Cell("**第4種_8", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第4種_8", 0, int3).Value = SubSyouhizei4.Zei_8
                        End If
                        If SubSyouhizei4.Zei_10 <> 0 Then
                            XlsReport.Cell("**第4種_10", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第4種_10", 0, int3).Value = SubSyouhizei4.Zei_10
                        End If
                        If SubSyouhizei4.Zei_K8 <> 0 Then
                            XlsReport.Cell("**第4種_K8", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第4種_K8", 0, int3).Value = SubSyouhizei4.Zei_K8
                        End If
                        If SubSyouhizei5.Zei_8 <> 0 Then
                            XlsReport.Cell("**第5種_8", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第5種_8", 0, int3).Value = SubSyouhizei5.Zei_8
                        End If
                        If SubSyouhizei5.Zei_10 <> 0 Then
                            XlsReport.Cell("**第5種_10", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第5種_10", 0, int3).Value = SubSyouhizei5.Zei_10
                        End If
                        If SubSyouhizei5.Zei_K8 <> 0 Then
                            XlsReport.Cell("**第5種_K8", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第5種_K8", 0, int3).Value = SubSyouhizei5.Zei_K8
                        End If
                        If SubSyouhizei6.Zei_8 <> 0 Then
                            XlsReport.Cell("**第6種_8", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第6種_8", 0, int3).Value = SubSyouhizei6.Zei_8
                        End If
                        If SubSyouhizei6.Zei_10 <> 0 Then
                            XlsReport.Cell("**第6種_10", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第6種_10", 0, int3).Value = SubSyouhizei6.Zei_10
                        End If
                        If SubSyouhizei6.Zei_K8 <> 0 Then
                            XlsReport.Cell("**第6種_K8", 0, int3).Attr.Format = "#,##0"
                            XlsReport.Cell("**第6種_K8", 0, int3).Value = SubSyouhizei6.Zei_K8
                        End If

                        ' GetVarNamePos returns the template position of the named variable.
                        ' Adding int3 moves it down to the current row, so the bottom border runs
                        ' from the first label column of the current mode to the last amount
                        ' column.
                        Dim varLeftTop As System.Drawing.Point = XlsReport.GetVarNamePos("**サービス区分", 0)
                        If Me.KaniKazeiMode = enumKaniKazeiMode.Kamoku Then
                            varLeftTop = XlsReport.GetVarNamePos("**科目名", 0)
                        End If
                        varLeftTop.Y += int3
                        Dim varRightBottom As System.Drawing.Point = XlsReport.GetVarNamePos("**第6種_K8", 0)
                        varRightBottom.Y += int3
                        XlsReport.Pos(varLeftTop.X, varLeftTop.Y, varRightBottom.X, varRightBottom.Y).Attr.LineBottom(CType(16777216, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))

                        ' The subtotal fill colour is formed on the same base value as the border
                        ' colour, with 43 added.
                        Dim lastXlsColor As AdvanceSoftware.VBReport7.xlColor = _
                            CType(1879048192 + 43, AdvanceSoftware.VBReport7.xlColor)

                        ' The division cell is filled only in account mode, which matches the
                        ' border, which starts at the division column only in that mode.
                        If Me.KaniKazeiMode = enumKaniKazeiMode.Kamoku Then
                            XlsReport.Cell("**サービス区分", 0, int3).Attr.BackColor = lastXlsColor
                        End If
                        XlsReport.Cell("**科目名", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第1種_8", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第1種_10", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第1種_K8", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第2種_8", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第2種_10", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第2種_K8", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第3種_8", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第3種_10", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第3種_K8", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第4種_8", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第4種_10", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第4種_K8", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第5種_8", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第5種_10", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第5種_K8", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第6種_8", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第6種_10", 0, int3).Attr.BackColor = lastXlsColor
                        XlsReport.Cell("**第6種_K8", 0, int3).Attr.BackColor = lastXlsColor

                        '小計クリア
                        SubSyouhizei1 = New stSyouhizei
                        SubSyouhizei2 = New stSyouhizei
                        SubSyouhizei3 = New stSyouhizei
                        SubSyouhizei4 = New stSyouhizei
                        SubSyouhizei5 = New stSyouhizei
                        SubSyouhizei6 = New stSyouhizei

                        ' The subtotal row takes a row of its own, so the same page-break check is
                        ' repeated here.
                        int3 = int3 + 1
                        If int3 > mode - 1 Then
                            int3 = 0
                            XlsReport.Page.End()
                            If Me.NextPage_KaniKazeiInput(yyyymm) <> 0 Then
                                MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                Return
                            End If
                        End If
                    End If

                Catch ex As Exception
                    Console.Write(ex.Message)
                End Try
                Me.ProgressBar1.Value += 1
            Next ii
        Finally
            '次ページ
            If int3 > mode - 1 Then
                int3 = 0
                XlsReport.Page.End()
                If Me.NextPage_KaniKazeiInput(yyyymm) <> 0 Then
                    MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
            End If

            ' The total row takes the current row index, which after the loop is the first unused
            ' row.
            XlsReport.Cell("**サービス区分", 0, int3).Value = "施設"
            XlsReport.Cell("**科目名", 0, int3).Value = "収　入　合　計"
            If GokeiSyouhizei1.Zei_8 <> 0 Then
                XlsReport.Cell("**第1種_8", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第1種_8", 0, int3).Value = GokeiSyouhizei1.Zei_8
            End If
            If GokeiSyouhizei1.Zei_10 <> 0 Then
                XlsReport.Cell("**第1種_10", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第1種_10", 0, int3).Value = GokeiSyouhizei1.Zei_10
            End If
            If GokeiSyouhizei1.Zei_K8 <> 0 Then
                XlsReport.Cell("**第1種_K8", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第1種_K8", 0, int3).Value = GokeiSyouhizei1.Zei_K8
            End If
            If GokeiSyouhizei2.Zei_8 <> 0 Then
                XlsReport.Cell("**第2種_8", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第2種_8", 0, int3).Value = GokeiSyouhizei2.Zei_8
            End If
            If GokeiSyouhizei2.Zei_10 <> 0 Then
                XlsReport.Cell("**第2種_10", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第2種_10", 0, int3).Value = GokeiSyouhizei2.Zei_10
            End If
            If GokeiSyouhizei2.Zei_K8 <> 0 Then
                XlsReport.Cell("**第2種_K8", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第2種_K8", 0, int3).Value = GokeiSyouhizei2.Zei_K8
            End If
            If GokeiSyouhizei3.Zei_8 <> 0 Then
                XlsReport.Cell("**第3種_8", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第3種_8", 0, int3).Value = GokeiSyouhizei3.Zei_8
            End If
            If GokeiSyouhizei3.Zei_10 <> 0 Then
                XlsReport.Cell("**第3種_10", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第3種_10", 0, int3).Value = GokeiSyouhizei3.Zei_10
            End If
            If GokeiSyouhizei3.Zei_K8 <> 0 Then
                XlsReport.Cell("**第3種_K8", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第3種_K8", 0, int3).Value = GokeiSyouhizei3.Zei_K8
            End If
            If GokeiSyouhizei4.Zei_8 <> 0 Then
                XlsReport.Cell("**第4種_8", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第4種_8", 0, int3).Value = GokeiSyouhizei4.Zei_8
            End If
            If GokeiSyouhizei4.Zei_10 <> 0 Then
                XlsReport.Cell("**第4種_10", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第4種_10", 0, int3).Value = GokeiSyouhizei4.Zei_10
            End If
            If GokeiSyouhizei4.Zei_K8 <> 0 Then
                XlsReport.Cell("**第4種_K8", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第4種_K8", 0, int3).Value = GokeiSyouhizei4.Zei_K8
            End If
            If GokeiSyouhizei5.Zei_8 <> 0 Then
                XlsReport.Cell("**第5種_8", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第5種_8", 0, int3).Value = GokeiSyouhizei5.Zei_8
            End If
            If GokeiSyouhizei5.Zei_10 <> 0 Then
                XlsReport.Cell("**第5種_10", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第5種_10", 0, int3).Value = GokeiSyouhizei5.Zei_10
            End If
            If GokeiSyouhizei5.Zei_K8 <> 0 Then
                XlsReport.Cell("**第5種_K8", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第5種_K8", 0, int3).Value = GokeiSyouhizei5.Zei_K8
            End If
            If GokeiSyouhizei6.Zei_8 <> 0 Then
                XlsReport.Cell("**第6種_8", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第6種_8", 0, int3).Value = GokeiSyouhizei6.Zei_8
            End If
            If GokeiSyouhizei6.Zei_10 <> 0 Then
                XlsReport.Cell("**第6種_10", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第6種_10", 0, int3).Value = GokeiSyouhizei6.Zei_10
            End If
            If GokeiSyouhizei6.Zei_K8 <> 0 Then
                XlsReport.Cell("**第6種_K8", 0, int3).Attr.Format = "#,##0"
                XlsReport.Cell("**第6種_K8", 0, int3).Value = GokeiSyouhizei6.Zei_K8
            End If

            ' The total row's fill is formed on the same base value with 41 added, so it differs
            ' from the subtotal fill.
            Dim lastXlsColor2 As AdvanceSoftware.VBReport7.xlColor = _
                CType(1879048192 + 41, AdvanceSoftware.VBReport7.xlColor)

            ' The top and bottom borders are set over the same column span as the subtotal rows,
            ' so the total row is boxed.
            Dim varLeftTop2 As System.Drawing.Point = XlsReport.GetVarNamePos("**サービス区分", 0)
            If Me.KaniKazeiMode = enumKaniKazeiMode.Kamoku Then
                varLeftTop2 = XlsReport.GetVarNamePos("**科目名", 0)
            End If
            varLeftTop2.Y += int3
            Dim varRightBottom2 As System.Drawing.Point = XlsReport.GetVarNamePos("**第6種_K8", 0)
            varRightBottom2.Y += int3
            XlsReport.Pos(varLeftTop2.X, varLeftTop2.Y, varRightBottom2.X, varRightBottom2.Y).Attr.LineTop(CType(16777216, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
            XlsReport.Pos(varLeftTop2.X, varLeftTop2.Y, varRightBottom2.X, varRightBottom2.Y).Attr.LineBottom(CType(16777216, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))

            ' Unlike subtotal rows, the total row fills the division cell in both modes.
            XlsReport.Cell("**サービス区分", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**科目名", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第1種_8", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第1種_10", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第1種_K8", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第2種_8", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第2種_10", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第2種_K8", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第3種_8", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第3種_10", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第3種_K8", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第4種_8", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第4種_10", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第4種_K8", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第5種_8", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第5種_10", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第5種_K8", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第6種_8", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第6種_10", 0, int3).Attr.BackColor = lastXlsColor2
            XlsReport.Cell("**第6種_K8", 0, int3).Attr.BackColor = lastXlsColor2

        End Try
        ' These lines run only when the loop finished without a Return. They close the last page
        ' and the report before handing the document to the viewer.
        Me.ProgressBar1.Value = Me.ProgressBar1.Maximum
        XlsReport.Page.End()
        XlsReport.Report.End()

        ' The viewer gets the finished page count and document, then opens modally over this form,
        ' so the handler returns only when the preview is closed.
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        _viewerControl.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Draws each month entry through the shared ClassComboMonth helper; this is needed because the
    ''' combo is OwnerDrawFixed.
    ''' </summary>
    Private Sub ComboBoxMonth_DrawItem(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBoxMonth.DrawItem
        Dim CB As ComboBox
        CB = CType(sender, ComboBox)
        ClassComboMonth.ComboDrawItem(CB, e)
    End Sub

    ''' <summary>
    ''' Switching radio buttons raises CheckedChanged on both. Acting only on the checked one keeps
    ''' the mode from being written by the one being cleared.
    ''' </summary>
    Private Sub RadioButtonKamoku_CheckedChanged(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles RadioButtonKamoku.CheckedChanged
        If Me.RadioButtonKamoku.Checked Then
            Me.KaniKazeiMode = enumKaniKazeiMode.Kamoku
        End If
    End Sub

    ''' <summary>
    ''' Same rule for division mode. The new mode takes effect on the next print, because the query
    ''' and the layout both read it then.
    ''' </summary>
    Private Sub RadioButtonServiceKubun_CheckedChanged(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles RadioButtonServiceKubun.CheckedChanged
        If Me.RadioButtonServiceKubun.Checked Then
            Me.KaniKazeiMode = enumKaniKazeiMode.ServiceKubun
        End If
    End Sub
End Class
