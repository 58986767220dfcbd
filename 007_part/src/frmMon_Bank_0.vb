' Builds a read-only grid of outstanding amounts for the current BusinessType from the ADODB
' ledger tables, and prints the grid through an Excel-template report shown in a preview window.
' On load the form reads two account codes from S_科目登録, falling back to fixed values, then clears
' the grid and calls ViewMibarai, ViewSonotaMibarai and ViewBettoMibarai in that order. Each of
' these appends a coloured header row tagged in the TYPE column, followed by detail rows. The
' three sections add into the TotalPrice fields, and the last one appends the total rows from
' them, so the call order matters. Printing walks the finished grid row by row, copies five
' columns into the template and starts a new page after every 51 rows.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Friend Class frmMon_Bank_0
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Section tags written into the TYPE column of header and total rows only. Detail and spacer
  ''' rows leave that column empty, and XLSPrint relies on this to decide where to draw separator
  ''' lines.
  ''' </summary>
  Private Enum enumType
    TYPE_MIBARAI = 1
    TYPE_SONOTA_MIBARAI = 2
    TYPE_BETTO_MIBARAI = 3
    TYPE_GOUKEI = 4
  End Enum

  ''' <summary>
  ''' Column indexes of gridMeisai, used wherever a cell is addressed by number rather than by
  ''' column name.
  ''' </summary>
  Private Enum enumGrid
    TYPE = 0
    KAMOKU_NAME = 1
    KINGAKU = 2
    DEN_DATE = 3
    AITE_KAMOKU_NAME = 4
    AITE_KAMOKU_KINGAKU = 5
  End Enum

  Private MibaraiCode As Integer 'ミバライキン科目 (Now = 90200)
  Private OtherMibaraiCode As Integer 'その他ミバライキン科目 (Now = 90899)

  ''' <summary>
  ''' Running section totals: 1 from ViewMibarai, 2 from ViewSonotaMibarai, 3 from ViewBettoMibarai.
  ''' A is 1 plus 2 and is set only when the total rows are written. The form load resets all four
  ''' before the sections run.
  ''' </summary>
  Private TotalPrice_1 As Decimal
  Private TotalPrice_2 As Decimal
  Private TotalPrice_3 As Decimal
  Private TotalPrice_A As Decimal

  '============================================================
  'ミバライキン
  '============================================================
  Private Sub ViewMibarai()

    Dim RS_M As ADODB.Recordset
    Dim rs_m_Motochou As ADODB.Recordset
    Dim SQL As System.Text.StringBuilder

    Dim zandaka As Decimal
    Dim row As Integer

    ' Only TotalPrice_1 is reset here; the other totals rely on the reset done in the load
    ' handler.
    TotalPrice_1 = 0
    zandaka = 0

    ' Painting is switched off while many rows are added; the outer Finally turns it back on even
    ' if a query throws.
    gridMeisai.SuspendLayout()
    SetRedraw(gridMeisai.Handle, 0)

    Try

      ' Loads every unpaid ledger entry for this BusinessType once. The per-account loop below
      ' then narrows this set with Filter instead of querying again for each account.
      SQL = New System.Text.StringBuilder
      SQL.AppendLine("SELECT")
      SQL.AppendLine("  M_元帳.貸方科目,")
      SQL.AppendLine("  M_元帳.事業区分,")
      SQL.AppendLine("  M_元帳.伝票日付,")
      SQL.AppendLine("  M_元帳.貸方金額,")
      SQL.AppendLine("  M_科目.印刷科目名,")
      SQL.AppendLine("  M_元帳.振込済み")
      SQL.AppendLine("FROM")
      SQL.AppendLine("  M_元帳")
      SQL.AppendLine("  LEFT JOIN M_科目 ON (M_元帳.借方科目 = M_科目.固定コード) AND (M_元帳.事業区分 = M_科目.事業区分)")
      SQL.AppendLine("WHERE")
      SQL.AppendLine("  M_元帳.事業区分 = " & BusinessType.ToString)
      SQL.AppendLine("  AND M_元帳.振込済み = False")

      ' A client-side cursor is needed here because Filter and the Optimize property below are
      ' used on this recordset.
      rs_m_Motochou = New ADODB.Recordset
      rs_m_Motochou.CursorLocation = ADODB.CursorLocationEnum.adUseClient
      rs_m_Motochou.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
      ' Setting the ADO dynamic property Optimize builds a local index on 貸方科目, which speeds up
      ' the repeated Filter calls in the loop.
      rs_m_Motochou.Fields("貸方科目").Properties("Optimize").Value = True

      ' Lists the accounts to show in this section: nonzero 式当月残, grouped under 90200, and with a
      ' bank account code registered in M_振込先. A NULL balance fails the <> 0 test, so every
      ' returned balance is a number.
      SQL = New System.Text.StringBuilder
      SQL.AppendLine("SELECT")
      SQL.AppendLine("  Q_集計金額_当.固定コード,")
      SQL.AppendLine("  M_科目.印刷科目名,")
      SQL.AppendLine("  Q_集計金額_当.事業区分,")
      SQL.AppendLine("  Q_集計金額_当.式当月残,")
      SQL.AppendLine("  M_科目.集計先コード,")
      SQL.AppendLine("  M_振込先.銀行科目コード")
      SQL.AppendLine("FROM")
      SQL.AppendLine("  (Q_集計金額_当 LEFT JOIN M_科目 ON (Q_集計金額_当.事業区分 = M_科目.事業区分) AND (Q_集計金額_当.固定コード = M_科目.固定コード))")
      SQL.AppendLine("  LEFT JOIN M_振込先 ON (Q_集計金額_当.事業区分 = M_振込先.事業区分) AND (Q_集計金額_当.固定コード = M_振込先.未払科目コード)")
      SQL.AppendLine("WHERE")
      SQL.AppendLine("  (Q_集計金額_当.固定コード < " & 90899 & "")
      SQL.AppendLine("  OR (Q_集計金額_当.固定コード > " & 90200 & "")
      SQL.AppendLine("  AND Q_集計金額_当.固定コード < " & 90899 & "))")
      SQL.AppendLine("  AND Q_集計金額_当.事業区分 = " & BusinessType.ToString)
      SQL.AppendLine("  AND Q_集計金額_当.式当月残 <> 0")
      SQL.AppendLine("  AND M_科目.集計先コード = " & 90200 & "")
      SQL.AppendLine("  AND M_振込先.銀行科目コード IS NOT NULL")

      SQL.AppendLine("ORDER BY")
      SQL.AppendLine("  Q_集計金額_当.固定コード")

      RS_M = New ADODB.Recordset
      RS_M.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

      Try


        ' The green section header is added only when at least one account qualifies, so an empty
        ' section shows nothing at all.
        If Not RS_M.EOF Then

          row = gridMeisai.Rows.Add()
          gridMeisai.Rows(row).Cells(enumGrid.TYPE).Value = enumType.TYPE_MIBARAI
          gridMeisai.Rows(row).Cells(enumGrid.KAMOKU_NAME).Value = ("＜＜未払の明細＞＞")
          GridLineColor(gridMeisai.Rows(row), Color.White, Color.ForestGreen)

        End If

        Do Until RS_M.EOF

          Try

            row = gridMeisai.Rows.Add()
            ' The account row carries the name and balance; the ledger entries below fill the
            ' right-hand columns, starting on this same row.
            gridMeisai.Rows(row).Cells(enumGrid.KAMOKU_NAME).Value = RS_M.Fields("印刷科目名").Value.ToString

            zandaka = RS_M.Fields("式当月残").Value

            gridMeisai.Rows(row).Cells(enumGrid.KINGAKU).Value = zandaka.ToString("#,##0")
            ' Example: balances of 80,000 and 20,000 leave TotalPrice_1 at 100,000, which
            ' ViewBettoMibarai later prints as the first total.
            TotalPrice_1 = TotalPrice_1 + zandaka

            Dim EndFlag As Boolean = False

            ' Filter on the preloaded recordset keeps only entries credited to this account and
            ' moves to the first of them. Each new account replaces the previous filter.
            rs_m_Motochou.Filter = "貸方科目 = " & RS_M.Fields("固定コード").Value

            Do Until rs_m_Motochou.EOF

              ' The first entry shares the account's row; every later entry gets a row of its own.
              ' Example: three entries give three rows, and only the first shows the name and
              ' balance. With no entries, only the account row exists.
              If EndFlag Then row = gridMeisai.Rows.Add()

              gridMeisai.Rows(row).Cells(enumGrid.DEN_DATE).Value = If(IsDate(rs_m_Motochou.Fields("伝票日付").Value), Format(rs_m_Motochou.Fields("伝票日付").Value, "MM月dd日"), "")
              gridMeisai.Rows(row).Cells(enumGrid.AITE_KAMOKU_NAME).Value = rs_m_Motochou.Fields("印刷科目名").Value.ToString
              gridMeisai.Rows(row).Cells(enumGrid.AITE_KAMOKU_KINGAKU).Value = Format(rs_m_Motochou.Fields("貸方金額").Value, "#,##0")

              EndFlag = True

              rs_m_Motochou.MoveNext()

            Loop

          Catch ex As Exception

            ' A failure on one account is only written to the console; MoveNext below still runs,
            ' so the remaining accounts are still listed.
            Console.Write(ex.Message)

          End Try

          RS_M.MoveNext()

        Loop

      Finally
        ' Both recordsets are closed here whether or not the loop completed.
        RS_M.Close()
        rs_m_Motochou.Close()
      End Try

    Finally

      ' Restores layout and painting, then refreshes so the rows added while painting was off
      ' become visible.
      gridMeisai.ResumeLayout()
      SetRedraw(gridMeisai.Handle, True)
      gridMeisai.Refresh()

    End Try

  End Sub

  Private Sub ViewDenInf(ByRef RS_M As ADODB.Recordset, ByRef row As Integer, ByRef TargetCode As Integer)

    Dim EndFlag As Boolean = False

    RS_M.Filter = "貸方科目 = " & TargetCode.ToString

    Do Until RS_M.EOF

      If EndFlag Then row = gridMeisai.Rows.Add()

      gridMeisai.Rows(row).Cells(enumGrid.DEN_DATE).Value = IIf(IsDate(RS_M.Fields("伝票日付").Value), Format(RS_M.Fields("伝票日付").Value, "MM月dd日"), "")
      gridMeisai.Rows(row).Cells(enumGrid.AITE_KAMOKU_NAME).Value = RS_M.Fields("印刷科目名").Value.ToString
      gridMeisai.Rows(row).Cells(enumGrid.AITE_KAMOKU_KINGAKU).Value = Format(RS_M.Fields("貸方金額").Value, "#,##0")
      EndFlag = True

      RS_M.MoveNext()

    Loop


  End Sub
  '************************************************************
  '　その他の未払い
  '************************************************************
  Private Sub ViewSonotaMibarai()

    Dim RS_M As ADODB.Recordset
    Dim SQL As System.Text.StringBuilder

    Dim Row As Integer

    gridMeisai.SuspendLayout()
    SetRedraw(gridMeisai.Handle, 0)

    Try
      'その他未払
      gridMeisai.Rows.Add()
      ' The first Add gives a blank spacer row; the header row is the second one.
      Row = gridMeisai.Rows.Add()
      gridMeisai.Rows(Row).Cells(enumGrid.TYPE).Value = enumType.TYPE_SONOTA_MIBARAI
      gridMeisai.Rows(Row).Cells(enumGrid.KAMOKU_NAME).Value = "＜＜その他未払の明細＞＞"
      GridLineColor(gridMeisai.Rows(Row), Color.White, Color.MediumBlue)

      ' The header amount is taken from PubGetZandaka, not from this SUM. An aggregate without
      ' GROUP BY returns one row even when nothing matches, so the branch below runs whenever the
      ' query succeeds.
      SQL = New System.Text.StringBuilder
      SQL.AppendLine("SELECT")
      SQL.AppendLine("  SUM(M_元帳.貸方金額) AS 貸方金額の合計")
      SQL.AppendLine("FROM")
      SQL.AppendLine("  M_元帳")
      SQL.AppendLine("WHERE")
      SQL.AppendLine("  M_元帳.貸方科目 = " & OtherMibaraiCode.ToString)
      SQL.AppendLine("  AND M_元帳.振込済み = False")
      SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

      RS_M = New ADODB.Recordset
      RS_M.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

      Try


        If Not RS_M.EOF Then

          Dim zandaka As Decimal = PubGetZandaka(OtherMibaraiCode, BusinessType) '前月残取得
          ' A zero balance is left blank on the header row, but it is still added to TotalPrice_2.
          gridMeisai.Rows(Row).Cells(enumGrid.KINGAKU).Value = IIf(zandaka = 0, "", zandaka.ToString("#,##0"))

          TotalPrice_2 = TotalPrice_2 + zandaka

        End If

      Finally
        RS_M.Close()
      End Try

      ' First list: unpaid entries that credit OtherMibaraiCode, joined to the debit account for
      ' its name. The INNER JOIN drops entries whose other account has no M_科目 row.
      SQL = New System.Text.StringBuilder
      SQL.AppendLine("SELECT")
      SQL.AppendLine("  M_元帳.貸方金額,")
      SQL.AppendLine("  M_元帳.伝票日付,")
      SQL.AppendLine("  M_元帳.貸方科目,")
      SQL.AppendLine("  M_元帳.借方科目,")
      SQL.AppendLine("  M_科目.科目名,")
      SQL.AppendLine("  M_元帳.摘要")
      SQL.AppendLine("FROM")
      SQL.AppendLine("  M_元帳")
      SQL.AppendLine("  INNER JOIN M_科目 ON (M_元帳.事業区分 = M_科目.事業区分) AND (M_元帳.借方科目 = M_科目.固定コード)")
      SQL.AppendLine("WHERE")
      SQL.AppendLine("  M_元帳.貸方科目 = " & OtherMibaraiCode.ToString)
      SQL.AppendLine("  AND M_元帳.振込済み = False")
      SQL.AppendLine("  AND M_元帳.事業区分 = " & BusinessType.ToString)
      SQL.AppendLine("ORDER BY")
      SQL.AppendLine("  伝票日付")

      RS_M = New ADODB.Recordset
      RS_M.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

      Try


        If Not RS_M.EOF Then

          ' One grid row per entry, ordered by 伝票日付. Here only the header row carries a section
          ' amount; entry rows fill the description, date and counter-account columns.
          Do Until RS_M.EOF

            Row = gridMeisai.Rows.Add()

            gridMeisai.Rows(Row).Cells(enumGrid.KAMOKU_NAME).Value = If(IsDBNull(RS_M.Fields("摘要").Value), "", RS_M.Fields("摘要").Value.ToString) '摘要

            Try
              gridMeisai.Rows(Row).Cells(enumGrid.DEN_DATE).Value = Format(RS_M.Fields("伝票日付").Value, "MM月dd日") '日付
            Catch
              gridMeisai.Rows(Row).Cells(enumGrid.DEN_DATE).Value = ""
            End Try

            gridMeisai.Rows(Row).Cells(enumGrid.AITE_KAMOKU_NAME).Value = If(IsDBNull(RS_M.Fields("科目名").Value), "", RS_M.Fields("科目名").Value.ToString) '相手科目

            ' If the amount cannot be formatted, "0" is shown instead.
            Try
              gridMeisai.Rows(Row).Cells(enumGrid.AITE_KAMOKU_KINGAKU).Value = Format(RS_M.Fields("貸方金額").Value, "#,##0") '相手金額
            Catch
              gridMeisai.Rows(Row).Cells(enumGrid.AITE_KAMOKU_KINGAKU).Value = "0"
            End Try

            RS_M.MoveNext()

          Loop

        End If

      Finally
        RS_M.Close()
      End Try

      ' Second list: unpaid entries that debit OtherMibaraiCode, named by their credit account. It
      ' is appended after the whole first list, not merged with it by date.
      SQL = New System.Text.StringBuilder
      SQL.AppendLine("SELECT")
      SQL.AppendLine("  M_元帳.貸方金額,")
      SQL.AppendLine("  M_元帳.伝票日付,")
      SQL.AppendLine("  M_元帳.借方科目,")
      SQL.AppendLine("  M_元帳.貸方科目,")
      SQL.AppendLine("  M_科目.科目名,")
      SQL.AppendLine("  M_元帳.摘要")
      SQL.AppendLine("FROM")
      SQL.AppendLine("  M_元帳")
      SQL.AppendLine("  INNER JOIN M_科目 ON (M_元帳.貸方科目 = M_科目.固定コード) AND (M_元帳.事業区分 = M_科目.事業区分)")
      SQL.AppendLine("WHERE")
      SQL.AppendLine("  M_元帳.借方科目 = " & OtherMibaraiCode.ToString)
      SQL.AppendLine("  AND M_元帳.振込済み = False")
      SQL.AppendLine("  AND M_元帳.事業区分 = " & BusinessType.ToString)
      SQL.AppendLine("ORDER BY")
      SQL.AppendLine("  M_元帳.伝票日付")

      RS_M = New ADODB.Recordset
      RS_M.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

      Try


        If Not RS_M.EOF Then

          Do Until RS_M.EOF

            Row = gridMeisai.Rows.Add()

            gridMeisai.Rows(Row).Cells(enumGrid.KAMOKU_NAME).Value = If(IsDBNull(RS_M.Fields("摘要").Value), "", RS_M.Fields("摘要").Value.ToString) '摘要

            Try
              gridMeisai.Rows(Row).Cells(enumGrid.DEN_DATE).Value = Format(RS_M.Fields("伝票日付").Value, "MM月dd日") '日付
            Catch
              gridMeisai.Rows(Row).Cells(enumGrid.KINGAKU).Value = ""
            End Try

            gridMeisai.Rows(Row).Cells(enumGrid.AITE_KAMOKU_NAME).Value = If(IsDBNull(RS_M.Fields("科目名").Value), "", RS_M.Fields("科目名").Value.ToString) '相手科目

            Try
              ' Debit-side amounts are shown negated. Example: a 貸方金額 of 5,000 appears as -5,000.
              gridMeisai.Rows(Row).Cells(enumGrid.AITE_KAMOKU_KINGAKU).Value = Format(0 - RS_M.Fields("貸方金額").Value, "#,##0") '相手金額
            Catch
              gridMeisai.Rows(Row).Cells(enumGrid.AITE_KAMOKU_KINGAKU).Value = ""
            End Try

            RS_M.MoveNext()

          Loop

        End If

      Finally
        RS_M.Close()
      End Try

    Finally

      gridMeisai.ResumeLayout()
      SetRedraw(gridMeisai.Handle, True)
      gridMeisai.Refresh()

    End Try

  End Sub
  '************************************************************
  '　別途未払い明細集計
  '************************************************************
  Private Sub ViewBettoMibarai()

    Dim RS_M As ADODB.Recordset
    Dim RS_S As ADODB.Recordset
    Dim Motokamoku As String
    Dim SQL As System.Text.StringBuilder
    Dim Row As Integer

    gridMeisai.SuspendLayout()
    SetRedraw(gridMeisai.Handle, 0)

    Try
      ' As in the previous section, a spacer row comes first and then the header row.
      gridMeisai.Rows.Add()
      Row = gridMeisai.Rows.Add()

      gridMeisai.Rows(Row).Cells(enumGrid.TYPE).Value = enumType.TYPE_BETTO_MIBARAI
      gridMeisai.Rows(Row).Cells(enumGrid.KAMOKU_NAME).Value = "＜＜別途未払の明細＞＞"
      GridLineColor(gridMeisai.Rows(Row), Color.White, Color.Maroon)

      Motokamoku = ""

      ' Ledger lines grouped under MibaraiCode that are unpaid and have no bank account code,
      ' ordered by 貸方科目 and date, so that lines of the same account come next to each other.
      SQL = New System.Text.StringBuilder
      SQL.AppendLine("SELECT")
      SQL.AppendLine("  *")
      SQL.AppendLine("FROM")
      SQL.AppendLine("  Q_月次支払明細書_1")
      SQL.AppendLine("WHERE")
      SQL.AppendLine("  集計先コード = " & MibaraiCode.ToString)
      SQL.AppendLine("  AND 振込済み = False")
      SQL.AppendLine("  AND ISNULL(銀行科目コード)")
      SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)
      SQL.AppendLine("ORDER BY")
      SQL.AppendLine("  貸方科目,")
      SQL.AppendLine("  伝票日付")

      RS_S = New ADODB.Recordset
      RS_S.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

      Try

        If Not RS_S.EOF Then

          Dim zandaka As Decimal = 0
          Dim objGrid As DataGridView

          Do Until RS_S.EOF

            SQL = New System.Text.StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  未払科目コード")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_振込先")
            SQL.AppendLine("WHERE")
            ' An account is shown only if it also appears as 未払科目コード in M_振込先 for this
            ' BusinessType; otherwise its lines are skipped.
            SQL.AppendLine("  未払科目コード = " & RS_S.Fields("貸方科目").Value.ToString)
            SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

            RS_M = New ADODB.Recordset
            RS_M.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Try
              If Not RS_M.EOF Then

                objGrid = gridMeisai

                ' A row is added only when 科目名 changes from the previous shown line. Example:
                ' lines for A, A, B give two rows, and the balance is fetched once per group
                ' rather than once per line.
                If Motokamoku <> RS_S.Fields("科目名").Value Then

                  Row = gridMeisai.Rows.Add()
                  gridMeisai.Rows(Row).Cells("MibaraiKamoku").Value = RS_S.Fields("科目名").Value.ToString
                  Motokamoku = RS_S.Fields("科目名").Value

                  ' The row shows the account balance from PubGetZandaka, not the sum of the
                  ' listed lines; that balance is what goes into TotalPrice_3.
                  zandaka = PubGetZandaka(RS_S.Fields("貸方科目").Value, BusinessType)

                  Try
                    gridMeisai.Rows(Row).Cells("MibaraiKingaku").Value = Format(zandaka, "#,##0")
                  Catch
                    gridMeisai.Rows(Row).Cells("MibaraiKingaku").Value = ""
                  End Try

                  TotalPrice_3 = TotalPrice_3 + zandaka

                End If

                objGrid = Nothing
              End If

            Finally
              RS_M.Close()
            End Try


            RS_S.MoveNext()

          Loop

        End If

      Finally
        RS_S.Close()
      End Try

      ' Accounts below 90899 that aggregate into MibaraiCode and have no M_振込先 row: the LEFT JOIN
      ' with IS NULL keeps only the unmatched accounts. DISTINCTROW and the False literals are
      ' Access SQL.
      SQL = New System.Text.StringBuilder
      SQL.AppendLine("SELECT DISTINCTROW")
      SQL.AppendLine("  M_科目.固定コード,")
      SQL.AppendLine("  M_科目.科目名,")
      SQL.AppendLine("  M_科目.集計先コード,")
      SQL.AppendLine("  M_科目.事業区分")
      SQL.AppendLine("FROM")
      SQL.AppendLine("  M_科目")
      SQL.AppendLine("  LEFT JOIN M_振込先 ON (M_科目.事業区分 = M_振込先.事業区分) AND (M_科目.固定コード = M_振込先.未払科目コード)")
      SQL.AppendLine("WHERE")
      SQL.AppendLine("  M_科目.固定コード < " & 90899 & "")
      SQL.AppendLine("  AND M_科目.集計先コード = " & MibaraiCode.ToString)
      SQL.AppendLine("  AND M_科目.事業区分 = " & BusinessType.ToString)
      SQL.AppendLine("  AND M_振込先.未払科目コード IS NULL")

      RS_S = New ADODB.Recordset
      RS_S.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

      Try


        If Not RS_S.EOF Then

          Dim zandaka As Decimal
          Motokamoku = ""

          Do Until RS_S.EOF

            zandaka = PubGetZandaka(RS_S.Fields("固定コード").Value, BusinessType)

            ' Accounts with a zero balance add no row and nothing to the total.
            If zandaka <> 0 Then

              ' A new row is started, with its amount set to 0, only when 科目名 differs from the
              ' previous account that was shown. Consecutive accounts with the same name therefore
              ' share one row.
              If Motokamoku <> RS_S.Fields("科目名").Value.ToString Then

                Row = gridMeisai.Rows.Add()
                Motokamoku = RS_S.Fields("科目名").Value.ToString
                gridMeisai.Rows(Row).Cells.Item(enumGrid.KAMOKU_NAME).Value = RS_S.Fields("科目名").Value.ToString
                gridMeisai.Rows(Row).Cells.Item(enumGrid.KINGAKU).Value = 0

              End If

              ' The cell's current value is added to this balance and written back as formatted
              ' text. Example: 0 plus 1,000 gives "1,000".
              gridMeisai.Rows(Row).Cells.Item(enumGrid.KINGAKU).Value = Convert.ToDecimal(gridMeisai.Rows(Row).Cells.Item(enumGrid.KINGAKU).Value + zandaka).ToString("#,##0")
              TotalPrice_3 = TotalPrice_3 + zandaka

            End If


            RS_S.MoveNext()

          Loop

        End If

      Finally
        RS_S.Close()
      End Try

      ' The total rows come last. They depend on ViewMibarai and ViewSonotaMibarai having already
      ' filled TotalPrice_1 and TotalPrice_2.
      gridMeisai.Rows.Add()
      Row = gridMeisai.Rows.Add()
      gridMeisai.Rows(Row).Cells(enumGrid.KAMOKU_NAME).Value = "＜＜振込登録商店＞＞"
      gridMeisai.Rows(Row).Cells(enumGrid.TYPE).Value = enumType.TYPE_GOUKEI
      gridMeisai.Rows(Row).Cells(enumGrid.KINGAKU).Value = TotalPrice_1.ToString("#,##0")

      Row = gridMeisai.Rows.Add()
      gridMeisai.Rows(Row).Cells(enumGrid.KAMOKU_NAME).Value = "＜＜その他の未払＞＞"
      gridMeisai.Rows(Row).Cells(enumGrid.TYPE).Value = enumType.TYPE_GOUKEI
      gridMeisai.Rows(Row).Cells(enumGrid.KINGAKU).Value = TotalPrice_2.ToString("#,##0")

      Row = gridMeisai.Rows.Add()
      ' Example: 120,000 plus 30,000 gives 150,000. TotalPrice_3 is shown on its own row and is
      ' not included in this sum.
      TotalPrice_A = TotalPrice_1 + TotalPrice_2
      gridMeisai.Rows(Row).Cells(enumGrid.KAMOKU_NAME).Value = "＜＜振込未払合計＞＞"
      gridMeisai.Rows(Row).Cells(enumGrid.TYPE).Value = enumType.TYPE_GOUKEI
      gridMeisai.Rows(Row).Cells(enumGrid.KINGAKU).Value = TotalPrice_A.ToString("#,##0")

      Row = gridMeisai.Rows.Add()
      gridMeisai.Rows(Row).Cells(enumGrid.KAMOKU_NAME).Value = "＜＜別途未払＞＞"
      gridMeisai.Rows(Row).Cells(enumGrid.TYPE).Value = enumType.TYPE_GOUKEI
      gridMeisai.Rows(Row).Cells(enumGrid.KINGAKU).Value = TotalPrice_3.ToString("#,##0")

    Finally

      gridMeisai.ResumeLayout()
      SetRedraw(gridMeisai.Handle, True)
      gridMeisai.Refresh()

    End Try

  End Sub

  Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
    Me.Close()
  End Sub

  Private Function NextPage(ByVal Page As Integer) As AdvanceSoftware.VBReport7.ErrorNo

    Dim title As String

    '用紙のスタートを宣言します。
    title = ""

    ' Each call opens a new page from the template sheet. The caller must end the previous page
    ' first, as XLSPrint does before every call after the first.
    XlsReport.Page.Start("支払明細書", "1")

    ' The first page fills the named ** cells and calls PrintKessaiMark. Later pages call
    ' PrintKessaiDelete instead and write the title and names to fixed cells B1, B3 and B4.
    If Page = 1 Then
      XlsReport.Cell("**タイトル").Value = "月 次 支 払 明 細 書"
      XlsReport.Cell("**施設名").Value = GetShisetuName()
      XlsReport.Cell("**経理区分名").Value = GetKeiriName()
      PrintKessaiMark(XlsReport)
    Else
      PrintKessaiDelete(XlsReport)
      XlsReport.Cell("B1").Value = "月 次 支 払 明 細 書"
      XlsReport.Cell("B3").Value = GetShisetuName()
      XlsReport.Cell("B4").Value = GetKeiriName()
    End If

    ' Excel footer codes: the centre shows &P / &N (page of total pages) and the right shows &D
    ' (print date), both in a named font at size 9.
    XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

    ' A nonzero result makes XLSPrint show XlsReport.ErrorMessage and stop.
    Return XlsReport.ErrorNo

  End Function

  Private Sub XLSPrint(ByVal grd As DataGridView)

    Dim page As Integer
    Dim pos As Integer

    page = 1
    pos = 0

    ' A fresh report object is built on each print, using the template in the P_XLT folder under
    ' the application directory.
    XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport

    XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\未払.XLT"

    ' The preview window is created here but is shown only after every page has been written.
    _viewerControl = New PPLib.frmPreview()

    _viewerControl.WindowState = FormWindowState.Maximized
    _viewerControl.ViewerControl1.Clear()
    _viewerControl.DocumentTitle = "月次支払明細書"

    'オープン
    XlsReport.Report.Start()
    XlsReport.Report.File()

    '新しいページ
    If NextPage(page) <> CType(0, AdvanceSoftware.VBReport7.ErrorNo) Then
      ' If the first page fails, the method exits before any row is written or the preview is
      ' shown.
      System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
      Exit Sub
    End If

    Dim row As DataGridViewRow

    For Each row In grd.Rows

      ' The check runs before each row is written, so rows at offsets 0 to 50 fit on one page.
      ' Example: after the row at offset 50, pos becomes 51 and the next row starts page 2 at
      ' offset 0.
      If pos > 50 Then
        page = page + 1
        pos = 0

        XlsReport.Page.End()
        If NextPage(page) <> CType(0, AdvanceSoftware.VBReport7.ErrorNo) Then
          MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          Exit Sub
        End If
      End If

      ' Header and total rows are the only rows with a numeric TYPE, so a line is drawn above
      ' them, except when they fall on the first line of a page.
      If pos <> 0 And IsNumeric(row.Cells(enumGrid.TYPE).Value) Then

        XlsReport.Cell("**未払科目", 0, pos).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000008, AdvanceSoftware.VBReport7.xlColor))
        XlsReport.Cell("**未払金額", 0, pos).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000008, AdvanceSoftware.VBReport7.xlColor))
        XlsReport.Cell("**未払日付", 0, pos).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000008, AdvanceSoftware.VBReport7.xlColor))
        XlsReport.Cell("**相手科目", 0, pos).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000008, AdvanceSoftware.VBReport7.xlColor))
        XlsReport.Cell("**相手金額", 0, pos).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000008, AdvanceSoftware.VBReport7.xlColor))

      End If

      ' pos is passed as the row offset from each named template cell. A cell with no value prints
      ' as an empty string.
      If row.Cells.Item("MibaraiKamoku").Value = Nothing Then
        XlsReport.Cell("**未払科目", 0, pos).Value = ""
      Else
        XlsReport.Cell("**未払科目", 0, pos).Value = row.Cells.Item(enumGrid.KAMOKU_NAME).Value.ToString
      End If

      If row.Cells.Item("MibaraiKingaku").Value = Nothing Then
        XlsReport.Cell("**未払金額", 0, pos).Value = ""
      Else
        XlsReport.Cell("**未払金額", 0, pos).Value = row.Cells.Item(enumGrid.KINGAKU).Value.ToString
      End If

      If row.Cells.Item("MibaraiDate").Value = Nothing Then
        XlsReport.Cell("**未払日付", 0, pos).Value = ""
      Else
        XlsReport.Cell("**未払日付", 0, pos).Value = row.Cells.Item(enumGrid.DEN_DATE).Value.ToString
      End If

      If row.Cells.Item("AiteKamoku").Value = Nothing Then
        XlsReport.Cell("**相手科目", 0, pos).Value = ""
      Else
        XlsReport.Cell("**相手科目", 0, pos).Value = row.Cells.Item(enumGrid.AITE_KAMOKU_NAME).Value.ToString
      End If

      If row.Cells.Item("AiteKingaku").Value = Nothing Then
        XlsReport.Cell("**相手金額", 0, pos).Value = ""
      Else
        XlsReport.Cell("**相手金額", 0, pos).Value = row.Cells.Item(enumGrid.AITE_KAMOKU_KINGAKU).Value.ToString
      End If

      ' The progress bar moves one step per grid row, matching the row-count Maximum set in
      ' comPrint_Click.
      pos = pos + 1
      ProgressBar1.Value = ProgressBar1.Value + 1
    Next

    ' The bar is forced to full in case the loop stopped short of Maximum.
    ProgressBar1.Value = ProgressBar1.Maximum

    XlsReport.Page.End()
    XlsReport.Report.End()

    _viewerControl.TotalPage = XlsReport.Page.TotalCount
    _viewerControl.ViewerControl1.Document = XlsReport.Document

    ' The preview is shown modally, so comPrint_Click only clears its progress display after the
    ' preview closes.
    _viewerControl.ShowDialog(Me) '自身でフォーム終了処理

  End Sub

  Private Sub comPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrint.Click

    ' DoEvents lets the label and progress bar paint before the long print work blocks the UI
    ' thread.
    lblNowCalcu.Visible = True
    ProgressBar1.Visible = True

    lblNowCalcu.Text = " 月次支払明細書 印刷中．．．"
    Application.DoEvents()

    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

    ProgressBar1.Minimum = 0
    ' Maximum is the grid's row count, because XLSPrint advances the bar once per row.
    ProgressBar1.Maximum = gridMeisai.RowCount
    ProgressBar1.Value = 0

    'XLSプリント呼び出し
    XLSPrint(gridMeisai)

    lblNowCalcu.Text = ""
    lblNowCalcu.Visible = False
    ProgressBar1.Visible = False

    Cursor.Current = System.Windows.Forms.Cursors.Default

  End Sub

  Private Function LenMbcs(ByVal str_Renamed As String)
    Return System.Text.Encoding.GetEncoding("Shift_Jis").GetBytes(str_Renamed).Length
  End Function

  Private Sub frmMon_Bank_0_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    Cursor.Current = MousePoint_1

    Me.SuspendLayout()

    ' Double buffering reduces flicker while the three sections add many rows.
    EnableDoubleBuffering(Me.gridMeisai)

    ' The designed size becomes the minimum, so the form can grow but not shrink below its layout.
    MinimumSize = Size

    Me.Text = Me.Text & " - " & GetKeiriName()

    ClassMenu.MenuDisable(Me, 61536)

    lblNowCalcu.Visible = False
    ProgressBar1.Visible = False

    Dim RS_M As ADODB.Recordset
    Dim SQL As System.Text.StringBuilder

    Try

      ' Sorting is turned off on every column, because the row order carries the section structure
      ' that printing depends on.
      For Each IColumn As DataGridViewColumn In gridMeisai.Columns
        IColumn.SortMode = DataGridViewColumnSortMode.NotSortable
      Next

      ' All totals start at zero before the three sections add to them.
      TotalPrice_1 = 0
      TotalPrice_2 = 0
      TotalPrice_3 = 0
      TotalPrice_A = 0

      ' Shows the 区分名 of the current BusinessType in the header label; if no row is found, the
      ' label keeps its design text.
      SQL = New System.Text.StringBuilder
      SQL.AppendLine("SELECT")
      SQL.AppendLine("  *")
      SQL.AppendLine("FROM")
      SQL.AppendLine("  M_施設経理区分")
      SQL.AppendLine("WHERE")
      SQL.AppendLine("  Code = " & BusinessType.ToString)

      RS_M = New ADODB.Recordset
      RS_M.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

      Try
        If Not RS_M.EOF Then
          lblBusinessInfo.Text = " ｻｰﾋﾞｽ区分：【 " & RS_M.Fields("区分名").Value & " 】"
        End If
      Finally
        RS_M.Close()
      End Try

      ' MibaraiCode is taken from S_科目登録 row 1. A missing row or NULL leaves 0, which is replaced
      ' by the ClassKamoku constant below.
      MibaraiCode = 0
      SQL = New System.Text.StringBuilder
      SQL.AppendLine("SELECT")
      SQL.AppendLine("  *")
      SQL.AppendLine("FROM")
      SQL.AppendLine("  S_科目登録")
      SQL.AppendLine("WHERE")
      SQL.AppendLine("  Code = 1")

      RS_M = New ADODB.Recordset
      RS_M.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

      Try

        If Not RS_M.EOF Then
          MibaraiCode = If(IsDBNull(RS_M.Fields("固定コード").Value), 0, RS_M.Fields("固定コード").Value)
        End If

      Finally
        RS_M.Close()
      End Try

      If MibaraiCode = 0 Then MibaraiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI

      OtherMibaraiCode = 0

      SQL = New System.Text.StringBuilder
      SQL.AppendLine("SELECT")
      SQL.AppendLine("  *")
      SQL.AppendLine("FROM")
      SQL.AppendLine("  S_科目登録")
      SQL.AppendLine("WHERE")
      SQL.AppendLine("  Code = 2")

      RS_M = New ADODB.Recordset
      RS_M.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

      Try
        If Not RS_M.EOF Then
          OtherMibaraiCode = If(IsDBNull(RS_M.Fields("固定コード").Value), 0, RS_M.Fields("固定コード").Value)
        End If

      Finally
        RS_M.Close()
      End Try

      ' OtherMibaraiCode comes from row 2 in the same way, falling back to 90899.
      If OtherMibaraiCode = 0 Then OtherMibaraiCode = 90899

      ' The grid is cleared so that the three sections start from an empty grid.
      gridMeisai.Rows.Clear()

      ' Order matters: ViewBettoMibarai prints TotalPrice_1 and TotalPrice_2, which are filled by
      ' the first two calls.
      ViewMibarai()
      ViewSonotaMibarai()
      ViewBettoMibarai()

      Dim rowID As Integer

      ' ViewSonotaMibarai and ViewBettoMibarai always add rows, so the grid is not empty and this
      ' index is at least 0.
      rowID = gridMeisai.RowCount - 1

      gridMeisai.Rows(rowID).Selected = True
      TargetForm = Me

      TargetForm = Nothing
    Finally
      Me.ResumeLayout()
      Cursor.Current = MousePoint_0
    End Try

  End Sub

  Private Sub frmMon_Bank_0_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed


  End Sub

End Class
