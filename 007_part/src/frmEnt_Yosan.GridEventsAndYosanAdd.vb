' Handles user actions on the budget-entry form and seeds rows in the M_予算 budget table. When the
' grid scrolls sideways, an alignment label moves along with it or is hidden. Double-clicking an
' editable grid row switches input to txtYosan and locks the grid. Toggling CheckBoxNaibu either
' opens the three tax-category amount boxes for input or fills them from txtYosan according to
' lblTaxKubun. YosanAdd reads one M_予算 row through ADODB recordsets on the shared connection DB
' and writes its amounts into the ZENKIMATU and TOUKIMATU fixed-code rows of a target setting
' count.
Imports ADODB
Imports System.Text

Partial Class frmEnt_Yosan
    Inherits System.Windows.Forms.Form

    'ユーザー操作により予算値表示Gridは変更不可として位置合わせ用ラベルを表示
    'ラベルをgrid上に移動し、表示
    ''' <summary>
    ''' スクロール時処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub grdYosan_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles grdYosan.Scroll

        With grdYosan

            ' Only horizontal scrolling is handled, and vertical scrolling leaves the label where
            ' it is. The offset is 261 when optEditZenYosan is checked and 371 otherwise, and
            ' every position below is that offset minus the new scroll value.
            If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then

                If lblInputPos.Visible = True Then  '表示中

                    If optEditZenYosan.Checked = True Then

                        ' Above 261 the label would sit left of the grid's client area, so it is
                        ' hidden. At exactly 261 it stays visible at x = 0.
                        If e.NewValue > 261 Then
                            ' Once hidden, the label keeps its last location until the second
                            ' block below shows it again and moves it.
                            lblInputPos.Visible = False
                        Else
                            ' The label follows the scroll offset. With NewValue 100 it sits at x
                            ' = 161.
                            lblInputPos.Location = New Point(261 - e.NewValue, 0)
                        End If

                    Else

                        ' The same rule applies when the other option is selected, with the
                        ' 371 offset in place of 261.
                        If e.NewValue > 371 Then
                            lblInputPos.Visible = False
                        Else
                            lblInputPos.Location = New Point(371 - e.NewValue, 0)
                        End If

                    End If

                End If

                ' This check runs after the block above, so a label hidden a moment ago is tested
                ' again. Because its NewValue is above the offset, it stays hidden. A hidden label
                ' is not shown again when NewValue equals the offset exactly, since this test uses
                ' strictly less than.
                If lblInputPos.Visible = False Then     '非表示中(かつ表示位置)

                    If optEditZenYosan.Checked = True Then

                        If e.NewValue < 261 Then
                            lblInputPos.Visible = True
                            ' When re-shown, the label is placed at the same scroll-adjusted
                            ' position used above.
                            lblInputPos.Location = New Point(261 - e.NewValue, 0)
                        End If

                    Else

                        ' For example, with the 371 offset, scrolling a hidden label back to 300
                        ' shows it again at x = 71.
                        If e.NewValue < 371 Then
                            lblInputPos.Visible = True
                            lblInputPos.Location = New Point(371 - e.NewValue, 0)
                        End If

                    End If

                End If


            End If

        End With

    End Sub

    ''' <summary>
    ''' 行クリック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub grdYosan_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdYosan.DoubleClick

        Dim ROW_NUMBER As Short

        ROW_NUMBER = CShort(grdYosan.CurrentCell.RowIndex)

        ' Rows whose column 1 value is not numeric are ignored, so only rows carrying a numeric
        ' value can enter edit mode.
        If IsNumeric(grdYosan.Item(1, ROW_NUMBER).Value) = False Then Exit Sub

        ' Column 3 holds a Boolean flag. Edit mode starts only when it is False, and when it is
        ' True the double-click does nothing.
        If grdYosan.Item(3, grdYosan.CurrentCell.RowIndex).Value = False Then   '照会禁止の場合
            Call EditMode(True)
            With txtYosan 'クリックセル表示
                ' Focusing txtYosan and selecting its whole text lets the next keystrokes replace
                ' the current value at once.
                .Focus()
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
            End With
            ' Disabling the grid keeps the current row and cell fixed while txtYosan is being
            ' edited. This method does not re-enable the grid.
            grdYosan.Enabled = False
            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' 画面表示時処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmEnt_Yosan_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Gives the grid keyboard focus as soon as the form first appears, so the user can move
        ' through rows with the keyboard right away.
        grdYosan.Focus()

    End Sub

    ''' <summary>
    ''' 内部取引コントロール制御処理
    ''' </summary>
    ''' <param name="sender">イベント処理元オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub CheckBoxNaibu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxNaibu.CheckedChanged

        ' The local variable shares the control's name and shadows the form field inside this
        ' method. It is taken from sender, which is the same checkbox because this is the only
        ' event the method handles.
        Dim CheckBoxNaibu As System.Windows.Forms.CheckBox

        ' イベント発生元コントロールを取得
        CheckBoxNaibu = CType(sender, System.Windows.Forms.CheckBox)

        ' チェックの状態に応じて利用を選択
        If CheckBoxNaibu.Checked = True Then

            ' チェックありの時の処理
            txtTax99.Enabled = True
            txtTax98.Enabled = True
            txtTax97.Enabled = True

            txtTax99.BackColor = System.Drawing.SystemColors.Window
            txtTax98.BackColor = System.Drawing.SystemColors.Window
            txtTax97.BackColor = System.Drawing.SystemColors.Window

        Else
            ' When unchecked, the three boxes become greyed-out displays and are recomputed from
            ' txtYosan, so any split typed in while the box was checked is overwritten.
            txtTax99.Enabled = False
            txtTax98.Enabled = False
            txtTax97.Enabled = False

            txtTax99.BackColor = System.Drawing.SystemColors.Control
            txtTax98.BackColor = System.Drawing.SystemColors.Control
            txtTax97.BackColor = System.Drawing.SystemColors.Control

            ' The whole txtYosan amount goes to the one box that matches lblTaxKubun, and the
            ' other two get 0. A non-numeric txtYosan counts as 0, and any other category sets all
            ' three boxes to 0. For example, category "98" with txtYosan "1500" gives 0, 1500 and
            ' 0 in the 99, 98 and 97 boxes.
            Select Case lblTaxKubun.Text
                Case "99"   '課税
                    txtTax99.Text = CStr(If(IsNumeric(txtYosan.Text) = False, 0D, CDec(txtYosan.Text))) '税抜き金額
                    txtTax98.Text = CStr(0)
                    txtTax97.Text = CStr(0)
                Case "98"   '非課税
                    txtTax99.Text = CStr(0)
                    txtTax98.Text = CStr(If(IsNumeric(txtYosan.Text) = False, 0D, CDec(txtYosan.Text))) '非課税金額
                    txtTax97.Text = CStr(0)
                Case "97"   '不課税
                    txtTax99.Text = CStr(0)
                    txtTax98.Text = CStr(0)
                    txtTax97.Text = CStr(If(IsNumeric(txtYosan.Text) = False, 0D, CDec(txtYosan.Text))) '不課税金額
                Case Else
                    txtTax99.Text = CStr(0)
                    txtTax98.Text = CStr(0)
                    txtTax97.Text = CStr(0)
            End Select

        End If

    End Sub

    ''' <summary>
    ''' 予算マスタデータセット
    ''' </summary>
    ''' <param name="Mode">追加改定区分(1=「前回予算額と今回予算額をセットする」)</param>
    ''' <param name="SetUpCount">設定回数</param>
    ''' <remarks></remarks>
    Private Sub YosanAdd(ByVal Mode As Integer, ByVal SetUpCount As Integer)

        '前期末金額
        Dim Zenkimatsu_YosanGaku As Decimal = 0 '前期末_予算額（資金収支）
        Dim Zenkimatsu_NaibuTorihiki_99 As Decimal = 0 '前期末_内部取引額（課税）
        Dim Zenkimatsu_NaibuTorihiki_98 As Decimal = 0 '前期末_内部取引額（非課税）
        Dim Zenkimatsu_NaibuTorihiki_97 As Decimal = 0 '前期末_内部取引額（不課税）
        Dim Zenkimatsu_Naibu_99 As Decimal = 0 '前期末_内部取引額（課税）
        Dim Zenkimatsu_Naibu_98 As Decimal = 0 '前期末_内部取引額（非課税）
        Dim Zenkimatsu_Naibu_97 As Decimal = 0 '前期末_内部取引額（不課税）
        Dim Zenkimatsu_Syukko As Decimal = 0 '前期末_出庫予定
        ' In Mode 1 ManualFlag is copied from the source row into the ZENKIMATU target. The other
        ' branch reads it but writes a fixed 1 instead.
        Dim ManualFlag As Integer = 0 '内部取引手動設定（0=自動、1=手動）
        Dim BusinessKubun As Integer = 0

        ' In Mode 1 the source row uses this count and the target rows use count + 1, so
        ' SetUpCount 1 reads count 1 and writes count 2. The other branch does not use it and
        ' always reads count 0 and writes count 1.
        BusinessKubun = SetUpCount

        'SQL文(前期末データ)
        '２回目更正(SetUpCount=1)の場合で更正年度入力がなされている場合は処理をしない
        If Mode = 1 Then

            ''SQL文を作成
            Dim sbSQL As New StringBuilder
            '予算マスタを検索するためのＳＱＬ文を構成する
            sbSQL.AppendLine("SELECT")
            sbSQL.AppendLine("  *")
            sbSQL.AppendLine("FROM")
            sbSQL.AppendLine("  M_予算")
            sbSQL.AppendLine("WHERE")
            sbSQL.AppendLine("  M_予算.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            ' This query looks at the target count, not the source count, to see whether the
            ' ZENKIMATU row there already exists.
            sbSQL.AppendLine(" AND M_予算.設定回数 = " & BusinessKubun + 1)
            sbSQL.AppendLine(" AND M_予算.固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA)

            'レコードセットの取得
            Dim RecordSet2 As New Recordset
            RecordSet2.Open(sbSQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            'レコード数によって処理分岐
            Try
                ' The expression (EOF = False) = True is true when a target row already exists. In
                ' that case the method returns without writing anything, and the Finally block
                ' still closes the recordset.
                If RecordSet2.EOF = False = True Then  '存在する場合
                    Exit Sub
                End If
            Finally
                RecordSet2.Close()
            End Try

            ''SQL文を作成
            sbSQL = New StringBuilder
            '予算マスタを検索するためのＳＱＬ文を構成する
            sbSQL.AppendLine("SELECT")
            sbSQL.AppendLine("  *")
            sbSQL.AppendLine("FROM")
            sbSQL.AppendLine("  M_予算")
            sbSQL.AppendLine("WHERE")
            sbSQL.AppendLine("  M_予算.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            sbSQL.AppendLine(" AND M_予算.設定回数 = " & BusinessKubun)
            sbSQL.AppendLine(" AND M_予算.固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA)

            'レコードセットの取得
            RecordSet2 = New Recordset
            ' A read-only keyset cursor is enough for the source row at the current count. If no
            ' row matches, every amount stays 0 and ManualFlag stays 0, and those zeros are what
            ' gets written below.
            RecordSet2.Open(sbSQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            'レコード数によって処理分岐
            Try
                If RecordSet2.EOF = False = True Then  '存在する場合

                    ' Each NULL column is replaced by 0 before conversion, so CDec and CInt never
                    ' receive DBNull.
                    Zenkimatsu_YosanGaku = CDec(IIf(IsDBNull(RecordSet2.Fields("予算額").Value) = True, 0, RecordSet2.Fields("予算額").Value))
                    Zenkimatsu_NaibuTorihiki_99 = CDec(IIf(IsDBNull(RecordSet2.Fields("内部取引額_99").Value) = True, 0, RecordSet2.Fields("内部取引額_99").Value))
                    Zenkimatsu_NaibuTorihiki_98 = CDec(IIf(IsDBNull(RecordSet2.Fields("内部取引額_98").Value) = True, 0, RecordSet2.Fields("内部取引額_98").Value))
                    Zenkimatsu_NaibuTorihiki_97 = CDec(IIf(IsDBNull(RecordSet2.Fields("内部取引額_97").Value) = True, 0, RecordSet2.Fields("内部取引額_97").Value))
                    Zenkimatsu_Naibu_99 = CDec(IIf(IsDBNull(RecordSet2.Fields("内部取引_99").Value) = True, 0, RecordSet2.Fields("内部取引_99").Value))
                    Zenkimatsu_Naibu_98 = CDec(IIf(IsDBNull(RecordSet2.Fields("内部取引_98").Value) = True, 0, RecordSet2.Fields("内部取引_98").Value))
                    Zenkimatsu_Naibu_97 = CDec(IIf(IsDBNull(RecordSet2.Fields("内部取引_97").Value) = True, 0, RecordSet2.Fields("内部取引_97").Value))
                    Zenkimatsu_Syukko = CDec(IIf(IsDBNull(RecordSet2.Fields("内部取引_91").Value) = True, 0, RecordSet2.Fields("内部取引_91").Value))
                    ManualFlag = CInt(IIf(IsDBNull(RecordSet2.Fields("手動内部取引").Value) = True, 0, RecordSet2.Fields("手動内部取引").Value))

                End If
            Finally
                RecordSet2.Close()
                RecordSet2 = Nothing
            End Try

            ''前期末データのセット（新しいレコードの追加）
            Dim rs_m_yosan As Recordset
            'SQL文を作成
            sbSQL = New StringBuilder
            '予算マスタを検索するためのＳＱＬ文を構成する
            sbSQL.AppendLine("SELECT")
            sbSQL.AppendLine("  *")
            sbSQL.AppendLine("FROM")
            sbSQL.AppendLine("  M_予算")
            sbSQL.AppendLine("WHERE")
            sbSQL.AppendLine("  M_予算.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            sbSQL.AppendLine(" AND M_予算.設定回数 = " & BusinessKubun + 1)
            sbSQL.AppendLine(" AND M_予算.固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA)
            rs_m_yosan = New Recordset
            ' A dynamic cursor with pessimistic locking is opened so the row can be added or
            ' edited and then saved with Update.
            rs_m_yosan.Open(sbSQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Try
                ' The check above returned early if this row existed, so here AddNew normally runs
                ' and the three key columns are filled. If a row does match, the first one found
                ' is overwritten instead.
                If rs_m_yosan.EOF Then
                    rs_m_yosan.AddNew()
                    rs_m_yosan.Fields("事業区分").Value = ModuleZaimu.BusinessType
                    rs_m_yosan.Fields("設定回数").Value = BusinessKubun + 1
                    rs_m_yosan.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA
                End If
                rs_m_yosan.Fields("予算額").Value = Zenkimatsu_YosanGaku
                rs_m_yosan.Fields("内部取引額_99").Value = Zenkimatsu_NaibuTorihiki_99
                rs_m_yosan.Fields("内部取引額_98").Value = Zenkimatsu_NaibuTorihiki_98
                rs_m_yosan.Fields("内部取引額_97").Value = Zenkimatsu_NaibuTorihiki_97
                rs_m_yosan.Fields("内部取引_99").Value = Zenkimatsu_Naibu_99
                rs_m_yosan.Fields("内部取引_98").Value = Zenkimatsu_Naibu_98
                rs_m_yosan.Fields("内部取引_97").Value = Zenkimatsu_Naibu_97
                rs_m_yosan.Fields("内部取引_91").Value = Zenkimatsu_Syukko
                rs_m_yosan.Fields("手動内部取引").Value = ManualFlag
                rs_m_yosan.Update()
            Finally
                ' Closing in Finally releases the recordset even if Update throws, before the next
                ' recordset is opened.
                rs_m_yosan.Close()
                rs_m_yosan = Nothing
            End Try

            ''通期末データのセット（新しいレコードの追加）
            '固定コードに『金額』フィールドの値が上記で取得した値のレコードを追加
            'SQL文を作成
            sbSQL = New StringBuilder
            '予算マスタを検索するためのＳＱＬ文を構成する
            sbSQL.AppendLine("SELECT")
            sbSQL.AppendLine("  *")
            sbSQL.AppendLine("FROM")
            sbSQL.AppendLine("  M_予算")
            sbSQL.AppendLine("WHERE")
            sbSQL.AppendLine("  M_予算.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            sbSQL.AppendLine(" AND M_予算.設定回数 = " & BusinessKubun + 1)
            ' The TOUKIMATU row at the same target count receives the same amounts as the
            ' ZENKIMATU row just written.
            sbSQL.AppendLine(" AND M_予算.固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA)
            rs_m_yosan = New Recordset
            rs_m_yosan.Open(sbSQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Try
                If rs_m_yosan.EOF Then
                    rs_m_yosan.AddNew()
                    rs_m_yosan.Fields("事業区分").Value = ModuleZaimu.BusinessType
                    rs_m_yosan.Fields("設定回数").Value = BusinessKubun + 1
                    rs_m_yosan.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA
                End If
                rs_m_yosan.Fields("予算額").Value = Zenkimatsu_YosanGaku
                rs_m_yosan.Fields("内部取引額_99").Value = Zenkimatsu_NaibuTorihiki_99
                rs_m_yosan.Fields("内部取引額_98").Value = Zenkimatsu_NaibuTorihiki_98
                rs_m_yosan.Fields("内部取引額_97").Value = Zenkimatsu_NaibuTorihiki_97
                rs_m_yosan.Fields("内部取引_99").Value = Zenkimatsu_Naibu_99
                rs_m_yosan.Fields("内部取引_98").Value = Zenkimatsu_Naibu_98
                rs_m_yosan.Fields("内部取引_97").Value = Zenkimatsu_Naibu_97
                rs_m_yosan.Fields("内部取引_91").Value = Zenkimatsu_Syukko
                ' This row's manual flag is always written as 0, whatever the source row held.
                rs_m_yosan.Fields("手動内部取引").Value = 0
                rs_m_yosan.Update()
            Finally
                rs_m_yosan.Close()
                rs_m_yosan = Nothing
            End Try

        Else

            ' Without Mode 1 there is no existence check. The TOUKIMATU row at count 0 is the
            ' source, and the count 1 rows are created or overwritten on every call.
            Dim sbSQL As New StringBuilder
            '予算マスタを検索するためのＳＱＬ文を構成する
            sbSQL.AppendLine("SELECT")
            sbSQL.AppendLine("  *")
            sbSQL.AppendLine("FROM")
            sbSQL.AppendLine("  M_予算")
            sbSQL.AppendLine("WHERE")
            sbSQL.AppendLine("  M_予算.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            sbSQL.AppendLine(" AND M_予算.設定回数 = " & 0)
            sbSQL.AppendLine(" AND M_予算.固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA)

            'レコードセットの取得
            Dim rs_m_yosan As New ADODB.Recordset
            ' If no count 0 TOUKIMATU row exists, all values stay 0 and zeros are written to both
            ' count 1 rows.
            rs_m_yosan.Open(sbSQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

            'レコード数によって処理分岐
            Try
                If rs_m_yosan.EOF = False = True Then  '存在する場合

                    Zenkimatsu_YosanGaku = CDec(IIf(IsDBNull(rs_m_yosan.Fields("予算額").Value) = True, 0, rs_m_yosan.Fields("予算額").Value))
                    Zenkimatsu_NaibuTorihiki_99 = CDec(IIf(IsDBNull(rs_m_yosan.Fields("内部取引額_99").Value) = True, 0, rs_m_yosan.Fields("内部取引額_99").Value))
                    Zenkimatsu_NaibuTorihiki_98 = CDec(IIf(IsDBNull(rs_m_yosan.Fields("内部取引額_98").Value) = True, 0, rs_m_yosan.Fields("内部取引額_98").Value))
                    Zenkimatsu_NaibuTorihiki_97 = CDec(IIf(IsDBNull(rs_m_yosan.Fields("内部取引額_97").Value) = True, 0, rs_m_yosan.Fields("内部取引額_97").Value))
                    Zenkimatsu_Naibu_99 = CDec(IIf(IsDBNull(rs_m_yosan.Fields("内部取引_99").Value) = True, 0, rs_m_yosan.Fields("内部取引_99").Value))
                    Zenkimatsu_Naibu_98 = CDec(IIf(IsDBNull(rs_m_yosan.Fields("内部取引_98").Value) = True, 0, rs_m_yosan.Fields("内部取引_98").Value))
                    Zenkimatsu_Naibu_97 = CDec(IIf(IsDBNull(rs_m_yosan.Fields("内部取引_97").Value) = True, 0, rs_m_yosan.Fields("内部取引_97").Value))
                    Zenkimatsu_Syukko = CDec(IIf(IsDBNull(rs_m_yosan.Fields("内部取引_91").Value) = True, 0, rs_m_yosan.Fields("内部取引_91").Value))
                    ManualFlag = CInt(IIf(IsDBNull(rs_m_yosan.Fields("手動内部取引").Value) = True, 0, rs_m_yosan.Fields("手動内部取引").Value))

                End If
            Finally
                rs_m_yosan.Close()
                rs_m_yosan = Nothing
            End Try


            ''前期末データのセット（新しいレコードの追加）
            'SQL文を作成
            sbSQL = New StringBuilder
            '予算マスタを検索するためのＳＱＬ文を構成する
            sbSQL.AppendLine("SELECT")
            sbSQL.AppendLine("  *")
            sbSQL.AppendLine("FROM")
            sbSQL.AppendLine("  M_予算")
            sbSQL.AppendLine("WHERE")
            sbSQL.AppendLine("  M_予算.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            sbSQL.AppendLine(" AND M_予算.設定回数 = " & 1)
            sbSQL.AppendLine(" AND M_予算.固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA)
            rs_m_yosan = New Recordset
            ' Existing count 1 rows are updated in place, so calling this again replaces their
            ' values with the current count 0 amounts.
            rs_m_yosan.Open(sbSQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Try
                If rs_m_yosan.EOF Then
                    rs_m_yosan.AddNew()
                    rs_m_yosan.Fields("事業区分").Value = ModuleZaimu.BusinessType
                    rs_m_yosan.Fields("設定回数").Value = 1
                    rs_m_yosan.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA
                End If
                rs_m_yosan.Fields("予算額").Value = Zenkimatsu_YosanGaku
                rs_m_yosan.Fields("内部取引額_99").Value = Zenkimatsu_NaibuTorihiki_99
                rs_m_yosan.Fields("内部取引額_98").Value = Zenkimatsu_NaibuTorihiki_98
                rs_m_yosan.Fields("内部取引額_97").Value = Zenkimatsu_NaibuTorihiki_97
                rs_m_yosan.Fields("内部取引_99").Value = Zenkimatsu_Naibu_99
                rs_m_yosan.Fields("内部取引_98").Value = Zenkimatsu_Naibu_98
                rs_m_yosan.Fields("内部取引_97").Value = Zenkimatsu_Naibu_97
                rs_m_yosan.Fields("内部取引_91").Value = Zenkimatsu_Syukko
                ' The ZENKIMATU row written here is marked 1 in 手動内部取引, while the TOUKIMATU row
                ' below is marked 0.
                rs_m_yosan.Fields("手動内部取引").Value = 1
                rs_m_yosan.Update()
            Finally
                rs_m_yosan.Close()
                rs_m_yosan = Nothing
            End Try

            ''通期末データのセット（新しいレコードの追加）
            '固定コードに『金額』フィールドの値が上記で取得した値のレコードを追加
            'SQL文を作成
            sbSQL = New StringBuilder
            '予算マスタを検索するためのＳＱＬ文を構成する
            sbSQL.AppendLine("SELECT")
            sbSQL.AppendLine("  *")
            sbSQL.AppendLine("FROM")
            sbSQL.AppendLine("  M_予算")
            sbSQL.AppendLine("WHERE")
            sbSQL.AppendLine("  M_予算.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            sbSQL.AppendLine(" AND M_予算.設定回数 = " & 1)
            sbSQL.AppendLine(" AND M_予算.固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA)
            rs_m_yosan = New Recordset
            ' The count 1 TOUKIMATU row gets the same copied amounts, and it is added with its key
            ' columns if it is missing.
            rs_m_yosan.Open(sbSQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Try
                If rs_m_yosan.EOF Then
                    rs_m_yosan.AddNew()
                    rs_m_yosan.Fields("事業区分").Value = ModuleZaimu.BusinessType
                    rs_m_yosan.Fields("設定回数").Value = 1
                    rs_m_yosan.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA
                End If
                rs_m_yosan.Fields("予算額").Value = Zenkimatsu_YosanGaku
                rs_m_yosan.Fields("内部取引額_99").Value = Zenkimatsu_NaibuTorihiki_99
                rs_m_yosan.Fields("内部取引額_98").Value = Zenkimatsu_NaibuTorihiki_98
                rs_m_yosan.Fields("内部取引額_97").Value = Zenkimatsu_NaibuTorihiki_97
                rs_m_yosan.Fields("内部取引_99").Value = Zenkimatsu_Naibu_99
                rs_m_yosan.Fields("内部取引_98").Value = Zenkimatsu_Naibu_98
                rs_m_yosan.Fields("内部取引_97").Value = Zenkimatsu_Naibu_97
                rs_m_yosan.Fields("内部取引_91").Value = Zenkimatsu_Syukko
                rs_m_yosan.Fields("手動内部取引").Value = 0
                rs_m_yosan.Update()
            Finally
                rs_m_yosan.Close()
                rs_m_yosan = Nothing
            End Try
        End If

    End Sub

End Class
