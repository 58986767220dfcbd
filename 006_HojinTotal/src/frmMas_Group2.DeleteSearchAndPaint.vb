' Maintains the M_グループ group master from this form: it copies a whole 種別 under a new 種別 with a
' unique name, removes orphan rows, deletes one column and closes the gap it leaves in 表示順番, and
' also handles tree check propagation, grid sorting, panel borders and searching. All database
' work goes through the shared connection DB, and each method opens and closes its own ADODB
' recordsets or commands. Within a 種別, the header row has a negative Code whose absolute value
' equals the 種別, and positive Codes are entries ordered by 表示順番. ColDelete works on the 種別 in
' EditCodeType and then redraws through EditGridView, while searches rerun GroupGridDisp only when
' the text has changed since the value kept in BeforeSearch.
Option Explicit On

Imports System
Imports System.Text

Imports ADODB

Partial Friend Class frmMas_Group2
    Inherits System.Windows.Forms.Form

    '部署選択のコードタイプを格納(1=集計コード未集計コード、2=グループコード)

    Private Structure COL_INFOMATION
        Public ColCode As String
        Public ColName As String
        Public ColBreakedown As String
    End Structure

    Private Enum enumMoveButton As Integer
        Left = 0
        Right = 1
    End Enum

    '-------------------------------------------------------------------------------
    '　マスタ追加
    '   －引数－
    '       Code : 追加元ID
    '   －戻値－
    '       なし
    '-------------------------------------------------------------------------------
    Private Sub CopyMGroup(ByVal Code As String)
        ' Code holds a 種別 value, and its header row is found at that value negated: for Code "3",
        ' CDbl("3") * -1 gives the filter Code = -3.
        Dim RS As ADODB.Recordset = Nothing
        Dim i As Integer
        Dim CF As Boolean
        Dim Name As String
        Dim BaseName As String
        Dim CodeMax As Integer

        '新規グループ名取得
        Dim SQL As System.Text.StringBuilder
        SQL = New System.Text.StringBuilder()
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  グループ名")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_グループ")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Code = " & CStr(CDbl(Code) * -1))

        RS = New ADODB.Recordset()
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        Try
            ' A NULL header name leaves only the suffix, while a name such as "売上" becomes
            ' "売上コピー".
            Name = CStr(IIf(IsDBNull(RS.Fields("グループ名").Value), "", RS.Fields("グループ名").Value) & "コピー")
            BaseName = Name
        Finally
            RS.Close()
            RS = Nothing
        End Try

        ' Probes candidate names until none matches. If "売上コピー" exists it tries "売上コピー (1)", then
        ' "売上コピー (2)", always building from BaseName so the counters never pile up.
        CF = False
        i = 0
        Do Until CF
            SQL = New System.Text.StringBuilder()
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  グループ名")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_グループ")
            SQL.AppendLine("WHERE")
            ' Embedded double quotes are doubled so the name stays inside its double-quoted SQL
            ' literal.
            SQL.AppendLine("  グループ名 = """ & Replace(Name, """", """""") & """")

            RS = New ADODB.Recordset()
            RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Try
                If RS.EOF = False Then
                    i = i + 1
                    Name = CStr(BaseName & " (" & i & ")")
                Else
                    CF = True
                End If
            Finally
                RS.Close()
                RS = Nothing
            End Try
        Loop

        '集計タイトルマスターの種別の値を１増やす
        SQL = New System.Text.StringBuilder()
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  MAX(種別) AS 種別MAX")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_グループ")

        RS = New ADODB.Recordset()
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        Try
            ' MAX over an empty table is NULL and is treated as 0, so the first 種別 becomes 1. A
            ' current maximum of 7 gives a new 種別 of 8.
            CodeMax = CInt(If(IsDBNull(RS.Fields("種別MAX").Value), 0, RS.Fields("種別MAX").Value) + 1)
        Finally
            RS.Close()
            RS = Nothing
        End Try

        '選択されたデータ行を挿入する
        SQL = New System.Text.StringBuilder()
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_グループ")
        SQL.AppendLine("WHERE")
        ' Source rows are read in 表示順番 order, and each one is copied into the same position under
        ' the new 種別.
        SQL.AppendLine("  種別 = " & Code.ToString)
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine("  表示順番")

        RS = New ADODB.Recordset()
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        Try
            Do Until RS.EOF
                Dim RSAdd As ADODB.Recordset

                SQL = New StringBuilder
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_グループ")
                SQL.AppendLine("WHERE")

                ' Looks for a row at the same position in the target 種別. Because CodeMax was just
                ' taken above the maximum, normally none exists and AddNew runs; an existing row
                ' would be overwritten in place.
                SQL.AppendLine("  表示順番 = " & RS.Fields("表示順番").Value)
                SQL.AppendLine("  AND 種別 = " & CStr(CodeMax))

                'スナップショット（ＥＯＦ確認用）
                RSAdd = New ADODB.Recordset
                ' The keyset cursor with pessimistic locking makes this recordset updatable,
                ' unlike the forward-only read-only source.
                RSAdd.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

                '項目確認
                Try
                    If RSAdd.EOF Then
                        '新規追加
                        RSAdd.AddNew()
                    End If

                    ' A negative Code marks the header row, which gets the negated new 种別 and the
                    ' unique copy name; with CodeMax 8 it gets Code -8. Every other row gets a
                    ' fresh ID from MGroupMAXID and keeps its own name.
                    If RS.Fields("Code").Value < 0 Then
                        RSAdd.Fields("Code").Value = CodeMax * -1
                        RSAdd.Fields("グループ名").Value = Name
                    Else
                        RSAdd.Fields("Code").Value = MGroupMAXID()
                        RSAdd.Fields("グループ名").Value = RS.Fields("グループ名").Value
                    End If

                    RSAdd.Fields("用紙サイズ").Value = RS.Fields("用紙サイズ").Value
                    RSAdd.Fields("グループデータ").Value = RS.Fields("グループデータ").Value
                    RSAdd.Fields("種別").Value = CodeMax
                    RSAdd.Fields("表示順番").Value = RS.Fields("表示順番").Value
                    RSAdd.Fields("グループ名_2").Value = RS.Fields("グループ名_2").Value
                    RSAdd.Fields("印刷タイトル").Value = RS.Fields("印刷タイトル").Value

                    RSAdd.Update()

                    'レコード移動
                    RS.MoveNext()
                Finally
                    RSAdd.Close()
                    RSAdd = Nothing
                End Try
            Loop
        Finally
            RS.Close()
            RS = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Only user-driven changes are handled. CheckChildNodes sets Checked from code, which raises
    ''' this event with Action Unknown, so the early exit stops re-entry. Checking or unchecking a
    ''' root node copies the state to all of its descendants, and any exception is swallowed.
    ''' </summary>
    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        '親ノードをチェックした場合は、すべての子ノードに同じチェック状態を設定

        If e.Action = TreeViewAction.Unknown Then Exit Sub
        Dim cnode As TreeNode = e.Node
        Try
            Dim pnode As TreeNode = cnode.Parent
            If pnode Is Nothing Then
                If cnode.Nodes.Count > 0 Then
                    CheckChildNodes(cnode, cnode.Checked)
                End If
            ElseIf pnode.Checked And Not cnode.Checked Then
                '親ノードがチェックされていて、このノードのチェックを外すときは何もしない
                Exit Sub
            End If
        Catch ex As Exception
        End Try
    End Sub

    ' 下位のノードをすべてチェックする場合、下記のサブルーチンを実行します。
    Private Sub CheckChildNodes(ByVal vnode As TreeNode, ByVal vchecked As Boolean)
        Dim mynode As TreeNode
        ' Walks the subtree depth-first and gives every descendant the same state, at any depth.
        For Each mynode In vnode.Nodes
            mynode.Checked = vchecked
            If mynode.Nodes.Count > 0 Then
                CheckChildNodes(mynode, vchecked)
            End If
        Next
    End Sub

    '-------------------------------------------------------------------------------
    '　不明な設定削除
    '   －引数－
    '	    なし
    '   －戻値－
    '       なし
    '-------------------------------------------------------------------------------
    Private Sub GroupDataDelete()
        ' Removes entry rows (positive Code) whose 表示順番 is below 1; negative-Code header rows are
        ' never touched. The SELECT runs first so that the message appears only when such rows
        ' existed.
        Dim RS As ADODB.Recordset

        Dim SQL As StringBuilder = New StringBuilder()
        SQL.AppendLine("SELECT")
        SQL.AppendLine(" *")
        SQL.AppendLine("FROM")
        SQL.AppendLine(" M_グループ")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Code > 0 ")
        SQL.AppendLine(" AND 表示順番 < 1 ")

        '集計・未集計ヘッダ情報取得
        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        Try
            If RS.EOF = False Then
                ' データあり
                SQL = New StringBuilder
                SQL.AppendLine("DELETE")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_グループ")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  Code > 0 ")
                SQL.AppendLine(" AND 表示順番 < 1 ")

                'ヘッダ情報クリア
                Dim CMD As ADODB.Command = New ADODB.Command
                CMD.ActiveConnection = DB
                CMD.CommandText = SQL.ToString
                CMD.Execute()
                MessageBox.Show(Me, "不明な設定がありましたので削除しました。", Text _
                    , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' 該当データなし
            End If
        Finally
            RS.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 列を削除する
    ''' </summary>
    ''' <param name="Code"></param>
    ''' <param name="Col_i"></param>
    ''' <remarks></remarks>
    Private Sub ColDelete(ByVal Code As Integer, ByVal Col_i As Integer)
        ' Code identifies the row to remove, and Col_i is the grid column selected afterwards. The
        ' row's 表示順番 is read before the delete; if no row matches, Page stays 0.
        Dim Page As Integer
        Dim PageMax As Integer
        Dim RS As ADODB.Recordset
        Dim SQL As System.Text.StringBuilder

        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  表示順番")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_グループ")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Code = " & Code)

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

        Try
            If RS.EOF = False Then
                Page = CInt(RS.Fields("表示順番").Value)
            End If
        Finally
            RS.Close()
            RS = Nothing
        End Try

        'MAXページ取得
        PageMax = MGroupMAXPage()

        '削除
        SQL = New System.Text.StringBuilder
        SQL.AppendLine("DELETE")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_グループ")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Code = " & Code)

        Dim CMD As ADODB.Command = New ADODB.Command
        CMD.ActiveConnection = DB
        CMD.CommandText = SQL.ToString
        CMD.Execute()

        '項目を詰める
        Dim i As Integer
        ' Entries of the edited 種別 that sat after the deleted position are moved down by one. With
        ' Page 2 and PageMax 5, rows at 3 and 4 become 2 and 3.
        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  表示順番")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_グループ")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  種別 = " & CStr(EditCodeType))
        SQL.AppendLine("  AND 種別=" & EditCodeType.ToString)

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        For i = Page + 1 To PageMax - 1

            ' The filter narrows the recordset to one position on each pass. Going in ascending
            ' order means each row moves into the slot that was just freed, so no two rows share a
            ' position.
            RS.Filter = "表示順番 = " & CStr(i)
            If RS.EOF = False Then

                RS.Fields("表示順番").Value = CInt(RS.Fields("表示順番").Value) - 1
                RS.Update()

            End If

        Next
        RS.Close()
        RS = Nothing

        ' Selects the first cell of column Col_i and rebuilds the grid for the current 種別 so that
        ' it shows the renumbered positions.
        EditGrid(Col_i, 0).Selected = True
        EditGridView(CStr(EditCodeType))


        Exit Sub

    End Sub

    '-------------------------------------------------------------------------------
    ' セル選択後カラムのソートモードを変更する。
    ' （ボタンカラムながらソートしてしまうため、その対応）
    ' 参考"http://oshiete.goo.ne.jp/qa/2704434.html?from=goo_p"
    '-------------------------------------------------------------------------------
    Private Sub EditGrid_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditGrid.Enter
        ' Each time the grid gains focus, every column is set to NotSortable, so clicking a
        ' header, including one on a button column, never reorders the rows.
        Dim Col As DataGridViewColumn
        For Each Col In CType(sender, DataGridView).Columns
            Col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub

    '-------------------------------------------------------------------------------
    ' 集計タイトルパネルのPaint
    '-------------------------------------------------------------------------------
    Private Sub PanelSyukeiTitle_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelSyukeiTitle.Paint
        ' Redraws a raised 3D border around the panel's client area on every repaint.
        Call ControlPaint.DrawBorder3D(e.Graphics, CType(sender, Control).ClientRectangle, Border3DStyle.Raised)
    End Sub

    '-------------------------------------------------------------------------------
    ' 集計パネルのPaint
    '-------------------------------------------------------------------------------
    Private Sub PanelSyuukei_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelSyuukei.Paint
        ' Uses the same raised border as the title panel so that the two panels match.
        Call ControlPaint.DrawBorder3D(e.Graphics, CType(sender, Control).ClientRectangle, Border3DStyle.Raised)
    End Sub

    '-------------------------------------------------------------------------------
    ' 検索ボタンのクリック
    '-------------------------------------------------------------------------------
    Private Sub ButtonSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSearch.Click
        '前回と異なる検索条件の場合に、グリッド再表示
        Dim searchText As String = Me.TextBoxSearch.Text.Trim()

        ' The trimmed text is compared with the last search, so repeated clicks with unchanged
        ' text skip the grid rebuild. BeforeSearch is updated either way.
        If BeforeSearch <> searchText Then
            Me.GroupGridDisp(searchText)
        End If

        BeforeSearch = searchText
    End Sub

    '-------------------------------------------------------------------------------
    ' 検索テキストボックスのキープレス
    '-------------------------------------------------------------------------------
    Private Sub TextBoxSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxSearch.KeyPress
        ' Pressing Enter runs the same path as clicking the button, and setting Handled keeps the
        ' carriage return out of the text box.
        If e.KeyChar = ControlChars.Cr Then
            Me.ButtonSearch.PerformClick()
            e.Handled = True
        End If
    End Sub

End Class
