' Builds aggregation groups on EditGrid and stores them in table K_開示拠点 through ADODB. EditGrid is
' laid out in groups of three columns: a hidden code column, a hidden second column and a visible
' name column. The header of each group's code column holds the K_開示拠点 Code for that group. All
' records with one 種別 value (held in EditCodeType) make up one aggregation set. GroupAddNewIn or
' GroupEditIn must set EditCodeType first, because KeiriKubunAddIn, AddMGroup, MGroupMAXPage and
' BlankAddIn all filter on it.
Option Strict Off
Option Explicit On

Imports ADODB

Partial Friend Class frmKaijiKyoten
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Name of the tree node that KeiriKubunAddIn refuses when it is called with Index 0.
    ''' </summary>
    Private Const KEY_SISETU As String = "SISETU_DATA"

    '経理区分の追加
    Private Function KeiriKubunAddIn(Optional ByRef Index As Integer = 0) As Boolean
        Dim dbRs As ADODB.Recordset
        Dim flag As Boolean
        Dim AddOK As Boolean
        Dim RowNo As Integer
        Dim StrSQL As System.Text.StringBuilder
        Dim ItemData As ModuleComboBox.ComboItem
        Dim SisetuID As Integer
        Dim KeiriID As Integer
        Dim NewCol_i As Integer
        Dim COl_i As Integer
        Dim ROw_i As Integer

        KeiriKubunAddIn = False

        '集計のルートはエラー
        If TreeView1.SelectedNode.GetNodeCount(False) = 0 _
            And TreeView1.SelectedNode.Name <> KEY_SISETU _
            Or Index <> 0 Then
            ' Refuses to add a total (Index 1) when the current column already has a value in row
            ' 0. Every other case passes.
            If (Index = 1 And EditGrid.Item(EditGrid.CurrentCell.ColumnIndex, 0).Value <> "") = False Then
                '合計は下側
                If EditGrid.Item(EditGrid.CurrentCell.ColumnIndex - 2, 0).Value <> "000000" Then
                    ' A filled last row means the group already holds GRID_MAX_LINES entries.
                    If EditGrid.Item(EditGrid.CurrentCell.ColumnIndex, EditGrid.RowCount - 1).Value = "" Then
                        If Index = 0 Then
                            With TreeView1
                                ' The node name carries both ids, with the facility id starting at
                                ' the fifth character and ending before "-". For example,
                                ' "ABCD12-3" gives InStr = 7, Mid(name, 5, 2) = "12" and KeiriID =
                                ' 3.
                                SisetuID = CInt(Mid(.SelectedNode.Name, 5, InStr(.SelectedNode.Name, "-") - 5))
                                KeiriID = CInt(Mid(.SelectedNode.Name, InStr(.SelectedNode.Name, "-") + 1))
                            End With
                        Else
                            ' Both ids set to zero produce the code "000000", which this file
                            ' treats as the total marker.
                            SisetuID = 0
                            KeiriID = 0
                        End If

                        StrSQL = New System.Text.StringBuilder
                        StrSQL.AppendLine("SELECT")
                        StrSQL.AppendLine("  Code,")
                        StrSQL.AppendLine("  施設名,")
                        StrSQL.AppendLine("  短縮名,")
                        StrSQL.AppendLine("  経理区分Code,")
                        StrSQL.AppendLine("  経理区分名,")
                        StrSQL.AppendLine("  区分短縮名")
                        StrSQL.AppendLine("FROM")
                        StrSQL.AppendLine("  M_施設情報")

                        dbRs = New ADODB.Recordset
                        ' This recordset of every M_施設情報 row is passed to KeiriGridSet and closed
                        ' in the outer Finally.
                        dbRs.Open(StrSQL.ToString, DB)
                        Try

                            flag = False
                            ' flag means the new code was already seen in some group. AddOK turns
                            ' False only for a duplicate total, and that ends the function.
                            AddOK = True

                            EditGrid.SuspendLayout()
                            Try

                                ' Converts the name-column index to a group number; for example,
                                ' column 5 gives (5 - 2) / 3 = group 1.
                                NewCol_i = CInt((EditGrid.CurrentCell.ColumnIndex - 2) / 3)

                                For COl_i = 0 To EditGrid.ColumnCount / 3 - 1

                                    For ROw_i = 0 To EditGrid.RowCount - 1
                                        ' Only the first cell matching the new code is examined. A
                                        ' match of the total code aborts the add, while any other
                                        ' match only sets flag.
                                        If flag = False And EditGrid.Item(COl_i * 3 + 0, ROw_i).Value = Format(SisetuID, "000") & Format(KeiriID, "000") Then
                                            If EditGrid.Item(COl_i * 3 + 0, ROw_i).Value = "000000" Then
                                                MsgBox("合計は重複して登録することは出来ません。", MsgBoxStyle.Critical, Text)
                                                AddOK = False
                                                Exit For
                                            End If
                                            flag = True
                                        End If
                                        ' Scanning a group stops at its first empty row. Earlier
                                        ' groups are only checked for duplicates, and the add
                                        ' itself runs when the last group's first empty row is
                                        ' reached. RowNo keeps the first empty row of the target
                                        ' group.
                                        If EditGrid.Item(COl_i * 3 + 0, ROw_i).Value = "" Then
                                            If COl_i = NewCol_i Then RowNo = ROw_i
                                            If Not COl_i = EditGrid.ColumnCount / 3 - 1 Then Exit For

                                            ' Records the code in K_開示拠点 and stores the returned
                                            ' Code in the group's header so it can be found later.
                                            EditGrid.Columns(NewCol_i * 3 + 0).HeaderText = AddMGroup(SisetuID, KeiriID, NewCol_i)

                                            ItemData = Nothing
                                            If ComboBoxKaijiBunrui.SelectedIndex >= 0 Then
                                                ItemData = CType(ComboBoxKaijiBunrui.SelectedItem, ModuleComboBox.ComboItem)
                                            End If
                                            ' For any 分類 value other than 4, the grid keeps a
                                            ' spare three-column group after the edited one. That
                                            ' spare group has two hidden columns and a visible
                                            ' name column, none of them sortable.
                                            If ItemData.Data <> 4 Then
                                                If EditGrid.ColumnCount < (NewCol_i + 1) * 3 + 3 Then
                                                    '列の追加をする
                                                    EditGrid.ColumnCount = (NewCol_i + 1) * 3 + 3
                                                    EditGrid.Columns((NewCol_i + 1) * 3 + 0).Visible = False
                                                    EditGrid.Columns((NewCol_i + 1) * 3 + 0).SortMode = DataGridViewColumnSortMode.NotSortable
                                                    EditGrid.Columns((NewCol_i + 1) * 3 + 1).Visible = False
                                                    EditGrid.Columns((NewCol_i + 1) * 3 + 1).SortMode = DataGridViewColumnSortMode.NotSortable
                                                    EditGrid.Columns((NewCol_i + 1) * 3 + 2).Visible = True
                                                    EditGrid.Columns((NewCol_i + 1) * 3 + 2).SortMode = DataGridViewColumnSortMode.NotSortable
                                                End If
                                            End If

                                            ' The code is passed as six digits: facility 3 and
                                            ' accounting 1 give "003001".
                                            KeiriGridSet(dbRs, RowNo, NewCol_i, Format(SisetuID, "000") & Format(KeiriID, "000"), "0")

                                            If RowNo = 0 Then
                                                If txtColTitle1.Enabled Then txtColTitle1.Focus()   '設定対象の列の場合のみ
                                            Else
                                                If EditGrid.Item(NewCol_i * 3 + 2, RowNo).Visible = True Then
                                                    EditGrid.Item(NewCol_i * 3 + 2, RowNo).Selected = True
                                                    '表示範囲外なら表示
                                                    If (EditGrid.DisplayedRowCount(False) + EditGrid.FirstDisplayedScrollingRowIndex) <= RowNo Then
                                                        EditGrid.FirstDisplayedScrollingRowIndex = RowNo - EditGrid.DisplayedRowCount(False) + 1
                                                    End If
                                                End If
                                            End If

                                            KeiriKubunAddIn = True
                                            Exit For
                                        End If
                                    Next ROw_i

                                    ' This is reached after a duplicate total breaks the row loop.
                                    ' The Finally blocks still resume layout and close the
                                    ' recordset.
                                    If AddOK = False Then Exit Function

                                Next COl_i
                            Finally
                                EditGrid.ResumeLayout()
                            End Try
                        Finally
                            dbRs.Close()
                            dbRs = Nothing
                        End Try
                    Else
                        MsgBox("追加できる経理区分は、最大" & StrConv(CStr(GRID_MAX_LINES), VbStrConv.Wide) & "までです。", MsgBoxStyle.Critical, Text)
                    End If
                Else
                    MsgBox("集計の合計に、項目は追加できません。", MsgBoxStyle.Critical, Text)
                End If
            Else
                MsgBox("集計の合計は、すべて空欄の場所に追加してください。", MsgBoxStyle.Critical, Text)
            End If
        End If

    End Function

    '列情報を追加
    Private Function AddMGroup(ByRef SisetuID As Integer, ByRef keiriID As Integer, ByRef Col_i As Integer) As Integer
        Dim Data As String
        Dim StrSQL As System.Text.StringBuilder
        Dim dbRs As Recordset

        StrSQL = New System.Text.StringBuilder
        StrSQL.AppendLine("SELECT")
        StrSQL.AppendLine("  *")
        StrSQL.AppendLine("FROM")
        StrSQL.AppendLine("  K_開示拠点")
        StrSQL.AppendLine("WHERE")
        StrSQL.AppendLine("  表示順番 = " & Col_i + 1)
        StrSQL.AppendLine("  AND 種別 =" & EditCodeType)

        dbRs = New ADODB.Recordset
        ' A dynamic, pessimistically locked cursor is used because the row is edited and then
        ' saved through Update.
        dbRs.Open(StrSQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Try

            ' When there is no row for this group yet, one is created with a new positive Code
            ' from MGroupMAXID.
            If dbRs.EOF = True Then
                dbRs.AddNew()
                dbRs.Fields("Code").Value = MGroupMAXID()
                dbRs.Fields("表示順番").Value = Col_i + 1
                dbRs.Fields("種別").Value = EditCodeType
            End If

            ' グループデータ is a comma-separated list of six-digit codes. For example, "001002" with
            ' facility 3 and accounting 1 becomes "001002,003001".
            Data = IIf(IsDBNull(dbRs.Fields("グループデータ").Value) = False, dbRs.Fields("グループデータ").Value, "")
            If Data = "" Then
                dbRs.Fields("グループデータ").Value = Format(SisetuID, "000") & Format(keiriID, "000")
            Else
                dbRs.Fields("グループデータ").Value = dbRs.Fields("グループデータ").Value & "," & Format(SisetuID, "000") & Format(keiriID, "000")
            End If

            'グループ分け
            AddMGroup = dbRs.Fields("Code").Value
            dbRs.Update()

        Finally
            dbRs.Close()
            dbRs = Nothing
        End Try

    End Function

    'ブランク　列情報を追加
    Private Function BlankAddIn() As Boolean
        Dim RowNo As Integer
        Dim NowGRID(,) As COL_INFOMATION
        Dim NowCol_i As Integer
        Dim Col_i As Integer
        Dim ROw_i As Integer
        Dim GRIDNowColCount As Integer

        '経理区分なしは追加しない
        If EditCodeType = 0 Then Exit Function

        BlankAddIn = False


        With EditGrid
            '項目を選択しないと追加できない
            If (.CurrentCell.ColumnIndex + 1) Mod 3 = 0 = True And .CurrentCell.ColumnIndex <> 0 = True Then
                ' Row 0 of the snapshot holds the headers and rows 1 onward hold cell values, with
                ' one slot per group. For example, 21 columns give the bound (21 + 4) / 3 + 1 ≈
                ' 9.33, converted to 9. That is enough for 7 groups plus the blank one.
                ReDim NowGRID(.RowCount + 1, ((.ColumnCount + 4) / 3) + 1)

                NowCol_i = .CurrentCell.ColumnIndex

                RowNo = 0

                For Col_i = 0 To .ColumnCount - 2 Step 3

                    ' When the loop reaches the selected group, the slot index is advanced first.
                    ' That leaves an unfilled slot, which becomes the blank group.
                    If Col_i = NowCol_i - 2 = True Then
                        RowNo = RowNo + 1
                    End If

                    NowGRID(0, RowNo).ColCode = .Columns(Col_i).HeaderText
                    NowGRID(0, RowNo).ColBreakedown = .Columns(Col_i + 1).HeaderText
                    NowGRID(0, RowNo).ColName = .Columns(Col_i + 2).HeaderText

                    For ROw_i = 1 To .RowCount
                        ' Copying a group stops at its first row whose three cells are all empty.
                        If EditGrid.Item(Col_i, ROw_i - 1).Value = "" And .Item(Col_i + 1, ROw_i - 1).Value = "" And .Item(Col_i + 2, ROw_i - 1).Value = "" Then
                            Exit For
                        Else
                            NowGRID(ROw_i, RowNo).ColCode = EditGrid.Item(Col_i, ROw_i - 1).Value
                            NowGRID(ROw_i, RowNo).ColBreakedown = .Item(Col_i + 1, ROw_i - 1).Value
                            NowGRID(ROw_i, RowNo).ColName = .Item(Col_i + 2, ROw_i - 1).Value
                        End If
                    Next

                    RowNo = RowNo + 1

                Next

                GRIDNowColCount = .ColumnCount
                ' Clearing rows and shrinking to two columns before regrowing removes the old
                ' columns. The grid is then rebuilt one group (three columns) wider.
                .RowCount = 0
                .ColumnCount = 2
                .ColumnCount = GRIDNowColCount + 3
                .RowCount = GRID_MAX_LINES
                EditGridWidth(100)

                RowNo = 0
                For Col_i = 0 To .ColumnCount - 2 Step 3
                    For ROw_i = 0 To .RowCount
                        If ROw_i > 0 Then
                            ' The unfilled slot holds Nothing, which compares equal to "". Its
                            ' headers are therefore written as blank and the loop stops at row 1.
                            If NowGRID(ROw_i, RowNo).ColCode = "" And NowGRID(ROw_i, RowNo).ColBreakedown = "" And NowGRID(ROw_i, RowNo).ColName = "" Then Exit For
                        End If

                        If ROw_i = 0 Then
                            .Columns(Col_i + 0).HeaderText = NowGRID(ROw_i, RowNo).ColCode
                            .Columns(Col_i + 0).SortMode = DataGridViewColumnSortMode.NotSortable
                            .Columns(Col_i + 1).HeaderText = NowGRID(ROw_i, RowNo).ColBreakedown
                            .Columns(Col_i + 1).SortMode = DataGridViewColumnSortMode.NotSortable
                            .Columns(Col_i + 2).HeaderText = NowGRID(ROw_i, RowNo).ColName
                            .Columns(Col_i + 2).SortMode = DataGridViewColumnSortMode.NotSortable
                        Else
                            .Rows(ROw_i - 1).Cells(Col_i + 0).Value = NowGRID(ROw_i, RowNo).ColCode
                            .Rows(ROw_i - 1).Cells(Col_i + 1).Value = NowGRID(ROw_i, RowNo).ColBreakedown
                            .Rows(ROw_i - 1).Cells(Col_i + 2).Value = NowGRID(ROw_i, RowNo).ColName
                        End If
                    Next
                    RowNo = RowNo + 1
                Next
                ' NowCol_i now points at the new blank group's name column, because the selected
                ' group moved right.
                .Item(NowCol_i, 0).Selected = True
            Else
                MsgBox("項目を選択して下さい。", MsgBoxStyle.Critical, Text)
            End If
        End With

    End Function

    'Codeの新しい番号を作成する
    Private Function MGroupMAXID() As Integer
        Dim StrSQL As System.Text.StringBuilder
        Dim dbRs As ADODB.Recordset

        'Codeの新しい番号を作成する
        StrSQL = New System.Text.StringBuilder
        StrSQL.AppendLine("SELECT")
        StrSQL.AppendLine("  MAX(Code) AS Codeの最大")
        StrSQL.AppendLine("FROM")
        StrSQL.AppendLine("  K_開示拠点")
        StrSQL.AppendLine("WHERE")
        StrSQL.AppendLine("  Code > 0")

        dbRs = New ADODB.Recordset
        dbRs.Open(StrSQL.ToString, DB)
        Try
            '一つも登録がなかったとき'
            MGroupMAXID = If(IsDBNull(dbRs.Fields("Codeの最大").Value) = True, 0, dbRs.Fields("Codeの最大").Value) + 1
        Finally
            dbRs.Close()
            dbRs = Nothing
        End Try

    End Function

    'ページの最大数
    Private Function MGroupMAXPage() As Integer
        Dim StrSQL As System.Text.StringBuilder
        Dim dbRs As ADODB.Recordset

        StrSQL = New System.Text.StringBuilder
        StrSQL.AppendLine("SELECT")
        StrSQL.AppendLine("  MAX(表示順番) AS 表示順番の最大")
        StrSQL.AppendLine("FROM")
        StrSQL.AppendLine("  K_開示拠点")
        StrSQL.AppendLine("WHERE")
        StrSQL.AppendLine("種別 = " & EditCodeType)

        dbRs = New ADODB.Recordset
        dbRs.Open(StrSQL.ToString, DB)
        Try
            '一つも登録がなかったとき'
            MGroupMAXPage = If(IsDBNull(dbRs.Fields("表示順番の最大").Value) = True, 0, dbRs.Fields("表示順番の最大").Value)
        Finally
            dbRs.Close()
            dbRs = Nothing
        End Try


    End Function

    '集計グループの新規作成
    Private Function GroupAddNewIn() As Boolean

        Dim StrSQL As System.Text.StringBuilder
        Dim dbRs As ADODB.Recordset

        GroupAddNewIn = False

        StrSQL = New System.Text.StringBuilder
        StrSQL.AppendLine("SELECT")
        StrSQL.AppendLine("  MAX(種別) AS 種別MAX")
        StrSQL.AppendLine("FROM")
        StrSQL.AppendLine("  K_開示拠点")

        dbRs = New ADODB.Recordset
        dbRs.Open(StrSQL.ToString, DB)
        Try
            With EditGrid
                .RowCount = 0
                .ColumnCount = 2
                .RowCount = GRID_MAX_LINES
                ' 21 columns give seven three-column groups, each with GRID_MAX_LINES empty rows.
                .ColumnCount = 21
            End With
            Call EditGridWidth(100)

            EditCodeType = IIf(IsDBNull(dbRs.Fields("種別MAX").Value) = False, dbRs.Fields("種別MAX").Value, 0) + 1
            cmbGroupName.Text = ""
            ComboBoxKaijiBunrui.SelectedIndex = -1
            cmbGroupName.Focus()

        Finally
            dbRs.Close()
            dbRs = Nothing
        End Try

        GroupAddNewIn = True

    End Function

    ''' <summary>
    ''' Returns the index of the first combo item whose Data equals bunruiNo, or -1 if none matches.
    ''' </summary>
    Private Function ComboBoxKaijiBunruiIndex(ByVal bunruiNo As Integer) As Integer
        Dim i As Integer
        Dim item As ComboItem

        ComboBoxKaijiBunruiIndex = -1
        For i = 0 To ComboBoxKaijiBunrui.Items.Count - 1
            item = CType(ComboBoxKaijiBunrui.Items(i), ComboItem)
            If item.Data = bunruiNo Then
                ComboBoxKaijiBunruiIndex = i
                Exit For
            End If
        Next i

    End Function

    '集計グループの編集
    Private Function GroupEditIn() As Boolean
        Dim StrSQL As System.Text.StringBuilder
        Dim ItemIndex As Integer
        Dim dbRs As Recordset
        Dim select_code As String

        GroupEditIn = False

        If GroupGrid.CurrentCell Is Nothing Then
            Exit Function
        End If

        With GroupGrid
            ItemIndex = .CurrentRow.Index
            select_code = GroupGrid.Item(0, ItemIndex).Value
            '一覧の選択がない時の対応'
            If IsNumeric(select_code) = True Then
                EditCodeType = CInt(select_code)

                StrSQL = New System.Text.StringBuilder
                StrSQL.AppendLine("SELECT")
                StrSQL.AppendLine("  *")
                StrSQL.AppendLine("FROM")
                StrSQL.AppendLine("  K_開示拠点")
                StrSQL.AppendLine("WHERE")
                ' The header record of a set is the one with negative Code and 表示順番 0. Group
                ' column rows use positive Code and 表示順番 from 1 upward.
                StrSQL.AppendLine("  種別 = " & select_code.ToString)
                StrSQL.AppendLine("  AND Code < 0")
                StrSQL.AppendLine("  AND 表示順番 = 0")

                dbRs = New ADODB.Recordset
                dbRs.Open(StrSQL.ToString, DB)
                Try
                    If dbRs.EOF = False Then
                        cmbGroupName.Text = dbRs.Fields("グループ名").Value.ToString
                        ' A null 分類 is looked up as 0. If no combo item has Data 0, nothing is
                        ' selected.
                        Me.ComboBoxKaijiBunrui.SelectedIndex = ComboBoxKaijiBunruiIndex(If(IsDBNull(dbRs.Fields("分類").Value) = False, CInt(dbRs.Fields("分類").Value), 0))
                        If EditGridView(select_code) = True Then
                            ' The query already filters on 表示順番 = 0, so this condition holds for
                            ' any row read here. The name and 分類 are applied again after
                            ' EditGridView returns.
                            If CInt(dbRs.Fields("表示順番").Value) = 0 Then
                                cmbGroupName.Text = dbRs.Fields("グループ名").Value.ToString
                                Me.ComboBoxKaijiBunrui.SelectedIndex = ComboBoxKaijiBunruiIndex(If(IsDBNull(dbRs.Fields("分類").Value) = False, CInt(dbRs.Fields("分類").Value), 0))
                            End If
                            Call SelectedCell(1, 0)
                            GroupEditIn = True
                            txtColTitle1.Text = ""
                            txtColTitle2.Text = ""
                            LabelJigyopuServiceName.Text = ""
                        Else
                            txtColTitle1.Text = ""
                            txtColTitle2.Text = ""
                            LabelJigyopuServiceName.Text = ""
                        End If
                    Else
                        ' When the set has no header record, the editor is cleared and
                        ' GroupGridDisp is called with an empty string.
                        cmbGroupName.Text = ""
                        ComboBoxKaijiBunrui.SelectedIndex = -1
                        txtColTitle1.Text = ""
                        txtColTitle2.Text = ""
                        LabelJigyopuServiceName.Text = ""
                        Call GroupGridDisp("")
                    End If
                Finally
                    dbRs.Close()
                    dbRs = Nothing
                End Try
            Else
                MsgBox("集計名を選択して下さい。", MsgBoxStyle.Critical, Text)
            End If
        End With
    End Function

End Class
