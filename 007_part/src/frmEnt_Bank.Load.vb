' Sets up a form for registering bank accounts for payables, then builds its grid with one row for
' each payable sub-account, alongside that account's registered transfer destination and bank
' details. Load configures the controls and opens DB_Bank, a second Jet connection to the bank
' master. It fills the bank combo from that connection and then calls ViewShiharaiSaki, which
' joins recordsets read from DB and DB_Bank into grdBank. DisplayFlag must be True before
' ViewShiharaiSaki runs, and FormLoadNow tells it whether it is being called during load or as a
' later refresh. On closing, unsaved edits are confirmed and DB_Bank is closed.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports System.Text

Partial Friend Class frmEnt_Bank
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' The order of steps matters here: DB_Bank must be open before the bank combo is read and before
  ''' ViewShiharaiSaki filters T_銀行マスタ through it. DisplayFlag is raised only after all the control
  ''' setup is finished.
  ''' </summary>
  Private Sub frmEnt_Bank_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    Me.Text = Me.Text & " - " & GetKeiriName()
    ' Setting the current size as the minimum stops the user from shrinking the form below its
    ' designed layout.
    Me.MinimumSize = Me.Size
    ClassMenu.MenuDisable(Me, &HF060)
    Call EnableDoubleBuffering(Me.grdBank)
    Call EnableDoubleBuffering(Me.grdTesuryo)

    Me.lblNowCalcu.Visible = False
    Me.ProgressBar1.Visible = False

    ' ViewShiharaiSaki exits at once while DisplayFlag is False. FormLoadNow stays True until the
    ' first grid fill is done, so that call takes the load-time selection branch.
    Me.DisplayFlag = False
    Me.FormLoadNow = True

    ' BankReLoad forces the bank combo to be filled below, and it is cleared again once the read
    ' succeeds or fails.
    Me.BankReLoad = True
    Me.comMibaraiKamoku.Enabled = False
    Me.comGinkoKamoku.Enabled = False
    Me.flmHikiotosi.Enabled = False

    ' 手数料手入力??
    If BankCommitType = 0 Then
      ' A BankCommitType of 0 greys out and disables the fee grid. Any other value leaves it
      ' editable.
      Me.grdTesuryo.DefaultCellStyle.BackColor = Color.LightGray
      Me.grdTesuryo.Enabled = False
    Else
      Me.grdTesuryo.DefaultCellStyle.BackColor = SystemColors.Window
      Me.grdTesuryo.Enabled = True
    End If
    'グリッドに１行追加
    With Me.grdTesuryo
      ' The fee grid is given exactly one blank row so that it always has a row to show values in.
      Call .Rows.Add() '1行追加
    End With


    ' The label heights are matched to the neighbouring combos so that the two line up.
    Me.lblBankNum.Height = Me.cmbBankName.Height
    Me.lblOfficeNum.Height = Me.cmbShopName.Height

    With Me.cmbPart.Items
      ' The item data 1 and 2 match the 区分 codes that ViewShiharaiSaki decodes (1 電信, 2 文書).
      .Add(New Compatibility.VB6.ListBoxItem("電信", 1))
      .Add(New Compatibility.VB6.ListBoxItem("文書", 2))
    End With

    '種別の設定
    With Me.cmbType.Items
      ' The item data 1 to 4 match the 種別 codes that ViewShiharaiSaki decodes into labels.
      .Add(New Compatibility.VB6.ListBoxItem("普通", 1))
      .Add(New Compatibility.VB6.ListBoxItem("当座", 2))
      .Add(New Compatibility.VB6.ListBoxItem("通知", 3))
      .Add(New Compatibility.VB6.ListBoxItem("別途", 4))
    End With


    '---- DBオープン
    DB_Bank = New ADODB.Connection
    ' This connection stays open for the life of the form and is closed only in FormClosing when
    ' the close goes ahead.
    DBOpen(DB_Bank, _
           "Provider=Microsoft.Jet.OLEDB.4.0;" & _
           "Data Source=" & BankMasterPath & "\銀行マスタ.mdb")

    Dim i As Integer = 0
    If Me.BankReLoad = True Then
      Dim checkNull As String
      checkNull = Trim(Me.cmbBankName.Text) = ""
      Me.cmbBankName.Items.Clear()

      ' T_銀行マスタ holds one row per branch, so grouping on name, kana and INT(bank number) collapses
      ' it to one entry per bank, sorted by kana.
      Dim SQL As New StringBuilder
      SQL.AppendLine("SELECT")
      SQL.AppendLine("  T_銀行マスタ.銀行名,")
      SQL.AppendLine("  T_銀行マスタ.銀行ﾌﾘｶﾞﾅ,")
      SQL.AppendLine("  INT(T_銀行マスタ.銀行番号) AS 銀行番号")
      SQL.AppendLine("FROM")
      SQL.AppendLine("  T_銀行マスタ")
      SQL.AppendLine("GROUP BY")
      SQL.AppendLine("  T_銀行マスタ.銀行名,")
      SQL.AppendLine("  T_銀行マスタ.銀行ﾌﾘｶﾞﾅ,")
      SQL.AppendLine("  INT(T_銀行マスタ.銀行番号)")
      SQL.AppendLine("ORDER BY")
      SQL.AppendLine("  T_銀行マスタ.銀行ﾌﾘｶﾞﾅ")


      Dim adoRecordset As Recordset
      adoRecordset = New Recordset()
      With adoRecordset
        ' Open sits outside the Try, so a failed query leaves Load through the exception rather
        ' than showing the message below.
        .Open(SQL.ToString, DB_Bank, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
          Do Until .EOF = True

            ' Each item gets the bank name (empty when null), a numeric value (0 when the bank
            ' number is not numeric) and the number as text. For example, bank number 5 gives
            ' value 5 and text "5".
            Me.cmbBankName.Items.Add(New ModuleComboBox.ComboItem(IIf(IsDBNull(.Fields("銀行名").Value), "", .Fields("銀行名").Value), _
                                                                   If(IsNumeric(.Fields("銀行番号").Value), _
                                                                       .Fields("銀行番号").Value, _
                                                                       0), _
                                                                   .Fields("銀行番号").Value.ToString()))
            i = i + 1
            .MoveNext()
          Loop
          ' The first bank is selected only when the list is not empty, because SelectedIndex 0 on
          ' an empty combo throws.
          If Me.cmbBankName.Items.Count > 0 Then
            Me.cmbBankName.SelectedIndex = 0
          End If
        Catch ex As Exception
          ' A read error is shown to the user; the combo keeps whatever banks were added before it.
          MessageBox.Show(Me, "銀行マスタの読み込みに失敗しました。" & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
          ' The recordset is closed whether the loop finished or failed partway.
          .Close()
        End Try

      End With

      Me.BankReLoad = False

    End If

    ' ViewShiharaiSaki names KAMOKU_FUSAI_MIBARAI and 90899 itself in its account query, so changing these
    ' fields alone does not change which accounts are listed.
    Me.MibaraiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI '未払金勘定コード
    Me.SonotaCode = 90899 '未払金その他勘定コード

    Me.lblKeiri.Text = " ｻｰﾋﾞｽ区分：【 " & GetKeiriName() & " 】"

    ' Nothing has been edited yet, so delete, entry and cancel all start disabled.
    Me.EditMode = True
    Me.DisplayFlag = True
    ClearText() '表示のクリア
    ViewShiharaiSaki()
    Me.comDelete.Enabled = False '削除ボタン
    Me.comEntry.Enabled = False  '登録ボタン
    Me.comCancel.Enabled = False 'キャンセルボタン

    Me.FormLoadNow = False
    '-- フォームタグ変数へForm変数を設定します --
    TargetForm = Me
    TargetForm = Nothing
    ' After the first fill, focus goes to the grid and row 0 is shown in the detail fields by
    ' passing index 0 to ViewItem.
    If grdBank.Rows.Count > 0 Then
      grdBank.Focus()
      grdBank.Rows(0).Selected = True
      ViewItem(0)
    End If


  End Sub

  '支払先の表示
  Private Sub ViewShiharaiSaki()

    ' CheckID holds the first visible row index, not a record ID, so that the scroll position can
    ' be restored after the grid is rebuilt.
    Dim CheckID As Integer = 0  'ID記憶
    Dim kamokuCode As Integer = 0

    If DisplayFlag = False Then
      Exit Sub
    End If

    ' Layout and redraw are suspended for the rebuild. The outer Finally restores them and the
    ' cursor even if loading fails.
    Cursor.Current = MousePoint_1 'マウスカーソル クルクル

    Me.grdBank.SuspendLayout()
    Call SetRedraw(Me.grdBank.Handle, 0) '再描画を中止する

    ' The SelectionChanged handler is detached so that clearing and re-adding rows does not fire
    ' it once per row. It is reattached after the inner Try, whose Catch absorbs load errors.
    Try

      '列選択イベントを中止します
      RemoveHandler Me.grdBank.SelectionChanged, AddressOf Me.grdBank_SelectionChanged

      '-- 一覧の再表示 --
      Try

        '現在のスクロールバーの位置を取得
        If Me.grdBank.FirstDisplayedScrollingRowIndex > 0 Then
          CheckID = Me.grdBank.FirstDisplayedScrollingRowIndex
        Else
          CheckID = 0 'スクロールしていない→０
        End If

        Me.grdBank.Rows.Clear()

        ' リレーションシップ設定
        Dim adoRelation As Recordset

        ' This reads every transfer destination for the current BusinessType. The LEFT JOIN adds
        ' the account code and name whose 固定コード equals the destination's 銀行科目コード, and keeps
        ' destinations that have no matching account.
        Dim SQL As New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  M_振込先.ID,")
        SQL.AppendLine("  M_振込先.事業区分,")
        SQL.AppendLine("  M_振込先.未払科目コード,")
        SQL.AppendLine("  M_振込先.銀行コード,")
        SQL.AppendLine("  M_振込先.支店コード,")
        SQL.AppendLine("  M_振込先.種別,")
        SQL.AppendLine("  M_振込先.区分,")
        SQL.AppendLine("  M_振込先.口座番号,")
        SQL.AppendLine("  M_振込先.受取人,")
        SQL.AppendLine("  M_振込先.銀行科目コード,")
        SQL.AppendLine("  M_振込先.フリガナ,")
        SQL.AppendLine("  M_科目.科目コード,")
        SQL.AppendLine("  M_科目.科目名")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_振込先 LEFT JOIN M_科目 ON (M_振込先.事業区分 = M_科目.事業区分) AND (M_振込先.銀行科目コード = M_科目.固定コード)")

        SQL.AppendLine("WHERE")
        SQL.AppendLine("  M_振込先.事業区分 = " & BusinessType.ToString())
        SQL.AppendLine("GROUP BY")
        SQL.AppendLine("  M_振込先.ID,")
        SQL.AppendLine("  M_振込先.事業区分,")
        SQL.AppendLine("  M_振込先.未払科目コード,")
        SQL.AppendLine("  M_振込先.銀行コード,")
        SQL.AppendLine("  M_振込先.支店コード,")
        SQL.AppendLine("  M_振込先.種別,")
        SQL.AppendLine("  M_振込先.区分,")
        SQL.AppendLine("  M_振込先.口座番号,")
        SQL.AppendLine("  M_振込先.受取人,")
        SQL.AppendLine("  M_振込先.銀行科目コード,")
        SQL.AppendLine("  M_振込先.フリガナ,")
        SQL.AppendLine("  M_科目.科目コード,")
        SQL.AppendLine("  M_科目.科目名;")

        adoRelation = New Recordset()
        ' A client-side cursor lets the recordset be searched repeatedly. The ADO Optimize
        ' property builds an index on 未払科目コード, which speeds up the per-row lookups.
        adoRelation.CursorLocation = CursorLocationEnum.adUseClient
        adoRelation.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        adoRelation.Fields("未払科目コード").Properties("Optimize").Value = True

        '銀行リレーション
        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  T_銀行マスタ")
        ' The whole bank master is loaded once client-side and indexed on 銀行ID, so each grid row
        ' uses Filter instead of running its own query.
        Dim adoBankRelation As New Recordset
        With adoBankRelation
          .CursorLocation = CursorLocationEnum.adUseClient
          Try
            .Open(SQL.ToString, DB_Bank, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
          Catch
            ' adoRelation is already open at this point, so it is closed before the error is
            ' rethrown. The same pattern below closes both earlier recordsets.
            adoRelation.Close()
            Throw
          End Try
          .Fields("銀行ID").Properties("Optimize").Value = True
        End With

        '勘定科目取得
        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  固定コード,")
        SQL.AppendLine("  科目コード,")
        SQL.AppendLine("  科目名")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  集計先コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI)
        SQL.AppendLine("  AND M_科目.固定コード <> " & 90899)
        SQL.AppendLine("  AND M_科目.使用 = True")
        SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString())
        SQL.AppendLine("ORDER BY")
        If Me.rbKamoku.Checked Then
          SQL.AppendLine("  科目コード")
        End If
        If Me.rbFurigana.Checked Then
          SQL.AppendLine("  フリガナ")
        End If

        Dim adoKamoku As Recordset
        adoKamoku = New Recordset()
        Try
          adoKamoku.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Catch
          adoRelation.Close()
          adoBankRelation.Close()
          Throw
        End Try
        Try
          ' Each account produces exactly one grid row, whether or not a destination is registered
          ' for it.
          If adoKamoku.EOF = False Then

            Do Until adoKamoku.EOF

              '科目の内容を全て表示
              Dim buf As Integer = Me.grdBank.Rows.Add()
              With Me.grdBank
                .Rows(buf).Cells(0).Value = If(IsDBNull(adoKamoku.Fields("科目コード").Value), 0, adoKamoku.Fields("科目コード").Value)         '科目コード
                .Rows(buf).Cells(1).Value = If(IsDBNull(adoKamoku.Fields("科目名").Value), "", adoKamoku.Fields("科目名").Value)             '科目名

                '未払科目コードの検索
                Call ADOFindFirst(adoRelation, "未払科目コード = " & adoKamoku.Fields("固定コード").Value.ToString())
                If adoRelation.EOF = False Then
                  .Rows(buf).Cells(2).Value = If(IsDBNull(adoRelation.Fields("受取人").Value), _
                                                 "", _
                                                 adoRelation.Fields("受取人").Value) '受取人
                  .Rows(buf).Cells(3).Value = IIf(IsDBNull(adoRelation.Fields("フリガナ").Value), _
                                                  "", _
                                                  adoRelation.Fields("フリガナ").Value) 'フリガナ
                  ' Column 16 keeps the destination's ID, or 0 when it is null.
                  .Rows(buf).Cells(16).Value = If(IsDBNull(adoRelation.Fields("ID").Value), 0, adoRelation.Fields("ID").Value)

                  ' The bank columns are blanked first so they stay empty when 銀行コード is null or
                  ' has no match in the bank master.
                  .Rows(buf).Cells(4).Value = "" '銀行ID
                  .Rows(buf).Cells(6).Value = "" '銀行名
                  .Rows(buf).Cells(5).Value = "" '銀行番号
                  .Rows(buf).Cells(8).Value = "" '支店名
                  .Rows(buf).Cells(7).Value = "" '支店コード

                  '振込に関する情報
                  .Rows(buf).Cells(17).Value = ""
                  .Rows(buf).Cells(18).Value = ""
                  .Rows(buf).Cells(19).Value = ""

                  If IsDBNull(adoRelation.Fields("銀行コード").Value) = False Then
                    ' 銀行コード is matched against 銀行ID, the per-branch row key, so a single filtered
                    ' row supplies both bank and branch fields.
                    adoBankRelation.Filter = "銀行ID = " & adoRelation.Fields("銀行コード").Value.ToString()
                    If adoBankRelation.EOF = False Then

                      .Rows(buf).Cells(4).Value = If(IsDBNull(adoBankRelation.Fields("銀行ID").Value), _
                                                     "", _
                                                     adoBankRelation.Fields("銀行ID").Value) '銀行ID
                      .Rows(buf).Cells(5).Value = If(IsDBNull(adoBankRelation.Fields("銀行番号").Value), _
                                                     "", _
                                                     adoBankRelation.Fields("銀行番号").Value) '銀行番号
                      .Rows(buf).Cells(6).Value = If(IsDBNull(adoBankRelation.Fields("銀行名").Value), _
                                                     "", _
                                                     adoBankRelation.Fields("銀行名").Value)   '銀行名
                      .Rows(buf).Cells(8).Value = If(IsDBNull(adoBankRelation.Fields("支店名").Value), _
                                                     "", _
                                                     adoBankRelation.Fields("支店名").Value) '支店名
                      .Rows(buf).Cells(7).Value = If(IsDBNull(adoBankRelation.Fields("支店番号").Value), _
                                                     "", _
                                                     adoBankRelation.Fields("支店番号").Value) '支店コード
                      '手数料区分[0:手動入力 1:自動入力]で特殊処理 
                      If BankCommitType = 1 Then
                        If IsNumeric(adoBankRelation.Fields("振込10000円未満").Value) Then

                          .Rows(buf).Cells(17).Value = CInt(adoBankRelation.Fields("振込10000円未満").Value)

                        Else
                          .Rows(buf).Cells(17).Value = ""
                        End If

                        If IsNumeric(adoBankRelation.Fields("振込30000円未満").Value) Then

                          .Rows(buf).Cells(18).Value = CInt(adoBankRelation.Fields("振込30000円未満").Value)

                        Else
                          .Rows(buf).Cells(18).Value = ""
                        End If

                        If IsNumeric(adoBankRelation.Fields("振込30000円以上").Value) Then

                          .Rows(buf).Cells(19).Value = CInt(adoBankRelation.Fields("振込30000円以上").Value)

                        Else
                          .Rows(buf).Cells(19).Value = ""
                        End If
                      Else
                        .Rows(buf).Cells(17).Value = ""
                        .Rows(buf).Cells(18).Value = ""
                        .Rows(buf).Cells(19).Value = ""
                      End If

                    End If
                  End If

                  ' Column 9 keeps the raw code and column 10 its label. Any code outside 1 to 4,
                  ' including 5 and a null treated as 0, gets a blank label.
                  .Rows(buf).Cells(9).Value = If(IsDBNull(adoRelation.Fields("種別").Value), _
                                                 "", _
                                                 adoRelation.Fields("種別").Value) '種別

                  '　1:普通 2:当座 3:通知 4:別途 5:問合
                  Select Case If(IsDBNull(adoRelation.Fields("種別").Value), 0, adoRelation.Fields("種別").Value)
                    Case 1
                      .Rows(buf).Cells(10).Value = "普通" '種別
                    Case 2
                      .Rows(buf).Cells(10).Value = "当座" '種別
                    Case 3
                      .Rows(buf).Cells(10).Value = "通知" '種別
                    Case 4
                      .Rows(buf).Cells(10).Value = "別途" '種別
                    Case Else
                      .Rows(buf).Cells(10).Value = ""
                  End Select


                  ' This follows the same pattern for 区分: the raw value goes in column 11 and its
                  ' label in column 12.
                  .Rows(buf).Cells(11).Value = If(IsDBNull(adoRelation.Fields("区分").Value), "", adoRelation.Fields("区分").Value) '区分


                  '　区分　1:電信 2:文書
                  Select Case If(IsDBNull(adoRelation.Fields("区分").Value), 0, adoRelation.Fields("区分").Value)
                    Case 1
                      .Rows(buf).Cells(12).Value = "電信" '電信 or 文書
                    Case 2
                      .Rows(buf).Cells(12).Value = "文書" '電信 or 文書
                    Case Else
                      .Rows(buf).Cells(12).Value = ""
                  End Select

                  .Rows(buf).Cells(13).Value = If(IsDBNull(adoRelation.Fields("口座番号").Value), "", adoRelation.Fields("口座番号").Value) '口座番号
                  ' Column 14 is the joined account code, or 0 when the LEFT JOIN found no
                  ' account.
                  .Rows(buf).Cells(14).Value = If(IsDBNull(adoRelation.Fields("科目コード").Value), 0, adoRelation.Fields("科目コード").Value) '勘定科目コード

                  ' A null or 0 銀行科目コード marks the transfer as stopped and shows 振込中止. Otherwise
                  ' column 15 gets the joined account name, or 0 when that name is null.
                  kamokuCode = If(IsDBNull(adoRelation.Fields("銀行科目コード").Value), 0, adoRelation.Fields("銀行科目コード").Value)

                  If kamokuCode = 0 Then
                    .Rows(buf).Cells(15).Value = "振込中止"
                  Else
                    .Rows(buf).Cells(15).Value = If(IsDBNull(adoRelation.Fields("科目名").Value), 0, adoRelation.Fields("科目名").Value)  '勘定科目名
                  End If


                Else

                  ' An account with no destination gets every detail column blank. Column 16 is ""
                  ' here, not 0.
                  .Rows(buf).Cells(2).Value = "" '受取人
                  .Rows(buf).Cells(3).Value = "" 'フリガナ
                  .Rows(buf).Cells(16).Value = ""

                  .Rows(buf).Cells(4).Value = "" '銀行ID
                  .Rows(buf).Cells(6).Value = "" '銀行名
                  .Rows(buf).Cells(5).Value = "" '銀行番号
                  .Rows(buf).Cells(8).Value = "" '支店名
                  .Rows(buf).Cells(7).Value = "" '支店コード

                  '振込に関する情報
                  .Rows(buf).Cells(17).Value = ""
                  .Rows(buf).Cells(18).Value = ""
                  .Rows(buf).Cells(19).Value = ""

                  .Rows(buf).Cells(9).Value = "" '種別
                  .Rows(buf).Cells(10).Value = ""
                  .Rows(buf).Cells(11).Value = "" '区分

                  .Rows(buf).Cells(12).Value = ""
                  .Rows(buf).Cells(13).Value = "" '口座番号
                  .Rows(buf).Cells(14).Value = "" '勘定科目コード
                  .Rows(buf).Cells(15).Value = "" '勘定科目名

                End If

                ' MoveNext sits inside the With block but must stay inside the loop, or the loop
                ' never ends.
                adoKamoku.MoveNext()
              End With
            Loop

            '現在のスクロールバーの位置を再度設定
            Me.grdBank.FirstDisplayedScrollingRowIndex = CheckID

            '「フォントとスタイル」 ---------------------------------------------------------------------------------
            Me.grdBank.DefaultCellStyle.Font = New Font(Me.grdBank.DefaultCellStyle.Font.FontFamily, 9)  '全Cell
            Me.grdBank.AllowUserToResizeRows = False
            '-----------------------------------------------------------------------------------------------------

            If FormLoadNow = False Then
              If Me.grdBank.Rows.Count > 0 Then '明細がある時

                'フォーカスを先頭の行に持っていく
                If Me.grdBank.Rows(0).Selected = True Then
                  Call grdBank_SelectionChanged(grdBank, New System.EventArgs()) '一覧の1行目をクリック
                Else
                  Me.grdBank.Rows(0).Selected = True
                End If
              End If
              Me.grdBank.Focus()  '一覧へカーソル
            Else
              ' During load, the current row is deselected and row 0 is selected. Load then shows
              ' row 0's details itself through ViewItem(0).
              If Me.grdBank.Rows.Count > 0 Then '明細がある時
                Me.grdBank.CurrentRow.Selected = False
                Me.grdBank.Rows(0).Selected = True
              End If
              Me.grdBank.Focus()  '一覧へカーソル
            End If

          End If
        Finally
          adoKamoku.Close()
          adoRelation.Close()
          adoBankRelation.Close()
        End Try

        ' The show-all button is disabled only when the load succeeds, because the Catch skips
        ' this line.
        Me.comAllDisp.Enabled = False

      Catch Ex As Exception
        MessageBox.Show(Me, "支払先口座の読み込みに失敗しました。" & vbCrLf & Ex.Message, "支払先口座の登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End Try

      '列選択イベントを再開します
      AddHandler Me.grdBank.SelectionChanged, AddressOf Me.grdBank_SelectionChanged

    Finally
      Me.grdBank.ResumeLayout()
      Call SetRedraw(Me.grdBank.Handle, -1) '再描画スタート
      Me.grdBank.Refresh()
      Cursor.Current = MousePoint_0 'マウスカーソル・デフォルト
    End Try
    ' Modified is cleared so that checkInput does not mistake a grid reload for a user edit.
    Me.Modified = False

  End Sub

  '入力項目チェック処理
  Private Function checkInput() As Boolean
    ' The result is True when any of the three text boxes reports Modified or the form-level
    ' Modified flag is set. It is False only when all four are unchanged.
    Dim result As Boolean = False

    If Me.txtUketorinin.Modified = True Then
      result = True
    ElseIf Me.txtKana.Modified = True Then
      result = True
    ElseIf Me.txtAccountNumber.Modified = True Then
      result = True
    ElseIf Me.Modified = True Then
      result = True
    End If

    Return result

  End Function

  Private Sub frmEnt_Bank_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' The incoming Cancel value is kept and written back at the end. Answering No sets Cancel and
    ' exits early, so DB_Bank stays open for the form that stays open.
    Dim Cancel As Boolean = eventArgs.Cancel
    '変更されていたら確認する
    If checkInput() = True Then
      ' The default button is No, so pressing Enter keeps the form open with the edits intact.
      If MessageBox.Show(Me, "支払先口座の内容は変更されています。" & vbCrLf & _
                             "変更された内容はキャンセルされます。よろしいですか？", Me.Text, _
                         MessageBoxButtons.YesNo, _
                             MessageBoxIcon.Question, _
                             MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
        eventArgs.Cancel = True
        Exit Sub
      End If
    End If
    Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

    ' DB_Bank is closed only after any unsaved-edit confirmation has let the close proceed.
    DB_Bank.Close()

    eventArgs.Cancel = Cancel

  End Sub

  Private Sub frmSitei_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    EditOn = True
  End Sub

  Private Sub frmSyubetu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    EditOn = True
  End Sub

End Class
