' Manages a layout of aggregation groups in which each group takes three adjacent EditGrid columns
' (six-digit code, breakdown text, visible name), and stores each group's members in M_グループ.
' KeiriKubunAddIn takes a facility/accounting-category pair from the selected tree node, or the
' 000000 total when Index is 1, and checks it against the grid. It saves the pair through
' AddMGroup, which gets new keys from MGroupMAXID, then shows it through KeiriGridSet. BlankAddIn
' shifts groups in the grid only, GroupAddNewIn starts an empty layout under a new 種別, and
' GroupEditIn reloads an existing one. These methods share EditCodeType, the 種別 value that filters
' M_グループ queries and inserts, so GroupAddNewIn or GroupEditIn must set it before members are
' added.
Option Explicit On
Option Strict Off

Imports System.Text
Imports ADODB
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmMas_Group2
    Inherits System.Windows.Forms.Form

    'グループデータ・種別

    '集計データの行数　制限

    Private Function KeiriKubunAddIn(Optional ByRef Index As Integer = 0) As Boolean

        ' Adds one member code to the group of the current column and returns True only when the
        ' code was written to M_グループ and placed in the grid; every rejected case shows a message
        ' and returns False.
        Const KEY_SISETU As String = "SISETU_DATA"
        Dim Rtn As Boolean = False
        Dim TagPos As Integer

        ' With Index 0 the node must be a leaf other than the SISETU_DATA node; with any nonzero
        ' Index the tree is not consulted.
        If (TreeView1.SelectedNode.GetNodeCount(False) = 0 And TreeView1.SelectedNode.Name <> KEY_SISETU) Or Index <> 0 Then


            ' A total may only go into a group whose first row in the current column is still
            ' empty.
            If (Index = 1 And EditGrid(EditGrid.CurrentCell.ColumnIndex + 0, 0).Value <> "") = False Then

                ' Column ColumnIndex - 2 is the code column of the current group, so a group that
                ' starts with 000000 is a total group and takes no further members.
                If EditGrid(EditGrid.CurrentCell.ColumnIndex - 2, 0).Value <> "000000" Then

                    '一番下まで来ていないか判定
                    If EditGrid(EditGrid.CurrentCell.ColumnIndex + 0, EditGrid.RowCount - 1).Value = "" Then


                        Dim sSisetuId As Integer
                        Dim strKeiriId As Integer

                        If Index = 0 Then

                            With TreeView1
                                ' The facility ID runs from the fifth character up to the hyphen
                                ' and the category ID follows it; for a name "ABCD12-3" they
                                ' convert implicitly to 12 and 3, giving code 012003.
                                sSisetuId = Mid(.SelectedNode.Name, 5, InStr(.SelectedNode.Name, "-") - 5)
                                strKeiriId = Mid(.SelectedNode.Name, InStr(.SelectedNode.Name, "-") + 1)
                            End With
                        Else

                            ' The total is stored as facility 0, category 0, which gives code
                            ' 000000.
                            sSisetuId = 0
                            strKeiriId = 0

                        End If

                        ' The whole M_施設情報 table is opened once and passed to KeiriGridSet along
                        ' with the target code.
                        Dim strSQL As New StringBuilder

                        '集計情報の取得
                        strSQL.AppendLine("SELECT")
                        strSQL.AppendLine("  Code,")
                        strSQL.AppendLine("  施設名,")
                        strSQL.AppendLine("  短縮名,")
                        strSQL.AppendLine("  経理区分Code,")
                        strSQL.AppendLine("  経理区分名,")
                        strSQL.AppendLine("  区分短縮名")
                        strSQL.AppendLine("FROM")
                        strSQL.AppendLine("  M_施設情報")


                        Dim rsSisetuData As New Recordset
                        rsSisetuData.Open(strSQL.ToString, DB)

                        Try

                            ' flgComp stops comparisons after the first match; flgAdd turns False
                            ' only for a duplicate total, and then both loops end without adding.
                            Dim flgComp As Boolean = False
                            Dim flgAdd As Boolean = True

                            ' The inner Finally resumes layout even when an exception leaves the
                            ' loop.
                            EditGrid.SuspendLayout()

                            Try

                                ' The current cell is expected in a name column col*3+2, so for
                                ' column 8 the group index is (8-2)/3 = 2.
                                Dim col_target As Integer = (EditGrid.CurrentCell.ColumnIndex - 2) / 3

                                ' Every group is scanned, and the member is only added at the
                                ' first empty cell of the last group, so the duplicate check has
                                ' seen all groups first.
                                For col_i As Integer = 0 To EditGrid.ColumnCount / 3 - 1
                                    For rows_i = 0 To EditGrid.RowCount - 1


                                        ' An existing non-total code only sets flgComp and the add
                                        ' still happens; only a second 000000 is refused.
                                        If Not flgComp And EditGrid(col_i * 3 + 0, rows_i).Value = Format(sSisetuId, "000") & Format(strKeiriId, "000") Then
                                            If EditGrid(col_i * 3 + 0, rows_i).Value = "000000" Then
                                                MsgBox("合計は重複して登録することは出来ません。", MsgBoxStyle.Critical, Text)
                                                flgAdd = False
                                                Exit For
                                            End If

                                            flgComp = True
                                        End If

                                        ' The first empty cell ends a group's scan and, in the
                                        ' target group, marks where the new member goes.
                                        If EditGrid(col_i * 3 + 0, rows_i).Value = "" Then


                                            If col_i = col_target Then
                                                TagPos = rows_i
                                            End If

                                            ' For any group but the last, the empty cell only ends
                                            ' its scan and the outer loop moves on.
                                            If col_i <> EditGrid.ColumnCount / 3 - 1 Then
                                                Exit For
                                            End If

                                            ' The hidden code column header takes the M_グループ Code
                                            ' that AddMGroup returns, which links the grid group
                                            ' to its stored row.
                                            EditGrid.Columns(col_target * 3 + 0).HeaderText = AddMGroup(sSisetuId, strKeiriId, col_target)

                                            ' When the target group is the last, three columns are
                                            ' appended so an empty group follows it; with
                                            ' col_target 6 the grid grows from 21 to 24 columns.
                                            If EditGrid.ColumnCount < ((col_target + 1) * 3) + 3 Then

                                                EditGrid.ColumnCount = ((col_target + 1) * 3) + 3

                                                ' Only the name column of the new group is shown;
                                                ' code and breakdown stay hidden.
                                                EditGrid.Columns((col_target + 1) * 3 + 0).Visible = False
                                                EditGrid.Columns((col_target + 1) * 3 + 0).SortMode = DataGridViewColumnSortMode.NotSortable

                                                EditGrid.Columns((col_target + 1) * 3 + 1).Visible = False
                                                EditGrid.Columns((col_target + 1) * 3 + 1).SortMode = DataGridViewColumnSortMode.NotSortable

                                                EditGrid.Columns((col_target + 1) * 3 + 2).Visible = True
                                                EditGrid.Columns((col_target + 1) * 3 + 2).SortMode = DataGridViewColumnSortMode.NotSortable
                                            End If

                                            KeiriGridSet(rsSisetuData, TagPos, col_target, Format(sSisetuId, "000") & Format(strKeiriId, "000"), 0)

                                            ' A member placed in the first row moves focus to the
                                            ' column title box instead of selecting a cell.
                                            If TagPos = 0 Then

                                                If txtColTitle1.Enabled = True Then txtColTitle1.Focus()

                                            Else

                                                If EditGrid(col_target * 3 + 2, TagPos).Visible = True Then

                                                    EditGrid(col_target * 3 + 2, TagPos).Selected = 1

                                                    ' Scrolls a row below the view into place as the
                                                    ' last visible row; with 10 rows displayed from row
                                                    ' 0 and TagPos 12, the first displayed row becomes
                                                    ' 3.
                                                    If EditGrid.DisplayedRowCount(False) + EditGrid.FirstDisplayedScrollingRowIndex <= TagPos Then

                                                        EditGrid.FirstDisplayedScrollingRowIndex = TagPos - EditGrid.DisplayedRowCount(False) + 1

                                                    End If
                                                End If
                                            End If

                                            Rtn = True

                                            Exit For

                                        End If
                                    Next
                                    ' A duplicate total also ends the outer loop.
                                    If flgAdd = False Then Exit For
                                Next

                            Finally

                                EditGrid.ResumeLayout()

                            End Try

                        Finally

                            rsSisetuData.Close()
                            rsSisetuData = Nothing

                        End Try

                    Else

                        ' Reached when the last grid row of the column is filled, so the group
                        ' already has as many entries as the grid has rows.
                        MsgBox("追加できる経理区分は、最大" & StrConv(GRID_MAX_LINES, VbStrConv.Wide) & "までです。", MsgBoxStyle.Critical, Text)

                    End If

                Else

                    MsgBox("集計の合計は、すべて空欄の場所に追加してください。", MsgBoxStyle.Critical, Text)

                End If

            Else

                MsgBox("集計の合計は、集計に追加できません。", MsgBoxStyle.Critical, Text)

            End If

        End If

        Return Rtn

    End Function

    ''' <summary>
    ''' Appends the six-digit code of SisetuID and keiriID to the comma-separated グループデータ of the
    ''' M_グループ row whose 種別 is EditCodeType and whose 表示順番 is Col_i + 1, creates that row when
    ''' absent, and returns its Code.
    ''' </summary>
    Private Function AddMGroup(ByRef SisetuID As Integer, ByRef keiriID As Integer, ByRef Col_i As Integer) As Integer

        Dim strGroupData As String

        Dim strSQL As New StringBuilder

        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  *")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ")
        strSQL.AppendLine("WHERE")
        ' Grid groups count from 0 while member rows count 表示順番 from 1; 表示順番 0 is the header row
        ' that GroupEditIn reads.
        strSQL.AppendLine("  表示順番 = " & Col_i + 1)
        strSQL.AppendLine("  AND 種別 =" & EditCodeType)

        Dim rsMGroup As New Recordset
        ' A dynamic cursor with pessimistic locking lets the row be added or changed and then
        ' saved through Update.
        rsMGroup.Open(strSQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

        Try

            If rsMGroup.EOF Then

                ' The first member of a new column also creates its M_グループ record, keyed by
                ' MGroupMAXID.
                rsMGroup.AddNew()
                rsMGroup.Fields("Code").Value = MGroupMAXID()
                rsMGroup.Fields("表示順番").Value = Col_i + 1
                rsMGroup.Fields("種別").Value = EditCodeType

            End If

            ' A NULL list counts as empty, so no leading comma is written.
            strGroupData = IIf(IsDBNull(rsMGroup.Fields("グループデータ").Value) = False, rsMGroup.Fields("グループデータ").Value, "")

            If strGroupData = "" Then
                rsMGroup.Fields("グループデータ").Value = Format(SisetuID, "000") & Format(keiriID, "000")
            Else
                ' For example, list "012003" plus pair 5, 1 gives "012003,005001".
                rsMGroup.Fields("グループデータ").Value = rsMGroup.Fields("グループデータ").Value & "," & Format(SisetuID, "000") & Format(keiriID, "000")
            End If

            ' Code is read before Update; for a new row it is the value assigned by AddNew above.
            AddMGroup = rsMGroup.Fields("Code").Value
            rsMGroup.Update()

        Finally

            rsMGroup.Close()
            rsMGroup = Nothing

        End Try

    End Function

    '改行位置挿入
    Private Function BlankAddIn() As Boolean

        ' Inserts an empty group at the current column, in the grid only: every group is copied
        ' into strColCode with one slot skipped, the grid is rebuilt three columns wider, and the
        ' groups are written back. Row 0 of strColCode holds the header texts and rows 1 onward
        ' the cell values.
        Dim strColCode(,) As COL_INFOMATION

        Dim Rtn As Boolean = False

        ' EditCodeType 0 means no group type is loaded, and the function returns False.
        If EditCodeType = 0 Then
            Exit Function
        End If

        With EditGrid

            Dim CellNo As Integer

            Dim ColPos As Integer

            ' The current cell must be a name column (2, 5, 8, ...), otherwise a message is shown.
            If (.CurrentCell.ColumnIndex + 1) Mod 3 = 0 And .CurrentCell.ColumnIndex <> 0 Then

                ReDim strColCode(.RowCount + 1, (.ColumnCount + 4) / 3 + 1)

                ColPos = .CurrentCell.ColumnIndex

                Dim i2 As Integer = 0

                For i = 0 To .ColumnCount - 2 Step +3

                    ' At the group holding the cursor, i2 skips a slot, so it and all later groups
                    ' move one place right; with the cursor on column 5, the group at columns 3–5
                    ' lands in slot 2 and slot 1 stays empty.
                    If i = ColPos - 2 Then i2 = i2 + 1

                    strColCode(0, i2).ColCode = .Columns(i + 0).HeaderText
                    strColCode(0, i2).ColBreakedown = .Columns(i + 1).HeaderText
                    strColCode(0, i2).ColName = .Columns(i + 2).HeaderText

                    For j = 1 To .RowCount

                        ' Copying stops at a group's first fully empty row, and later rows are
                        ' dropped.
                        If EditGrid(i + 0, j - 1).Value = "" And EditGrid(i + 1, j - 1).Value = "" And EditGrid(i + 2, j - 1).Value = "" Then
                            Exit For
                        Else
                            strColCode(j, i2).ColCode = EditGrid(i + 0, j - 1).Value
                            strColCode(j, i2).ColBreakedown = EditGrid.Item(i + 1, j - 1).Value
                            strColCode(j, i2).ColName = EditGrid.Item(i + 2, j - 1).Value
                        End If
                    Next
                    i2 = i2 + 1
                Next

                ' Dropping rows and all but two columns before regrowing gives a grid three
                ' columns wider with GRID_MAX_LINES rows.
                Dim ColCnt As Integer = .ColumnCount
                .RowCount = 0
                .ColumnCount = 2
                .ColumnCount = ColCnt + 3
                .RowCount = GRID_MAX_LINES
                EditGridWidth(100)

                i2 = 0
                For i = 0 To .ColumnCount - 2 Step +3
                    For j = 0 To .RowCount

                        If j > 0 Then
                            ' Write-back stops at the first all-empty entry, so the blank slot
                            ' only receives empty headers.
                            If strColCode(j, i2).ColCode = "" And strColCode(j, i2).ColBreakedown = "" And strColCode(j, i2).ColName = "" Then
                                Exit For
                            End If
                        End If

                        If j = 0 Then
                            .Columns(i + 0).HeaderText = strColCode(j, i2).ColCode
                            .Columns(i + 0).SortMode = DataGridViewColumnSortMode.NotSortable

                            .Columns(i + 1).HeaderText = strColCode(j, i2).ColBreakedown
                            .Columns(i + 1).SortMode = DataGridViewColumnSortMode.NotSortable

                            .Columns(i + 2).HeaderText = strColCode(j, i2).ColName
                            .Columns(i + 2).SortMode = DataGridViewColumnSortMode.NotSortable
                        Else
                            .Rows(j - 1).Cells(i + 0).Value = strColCode(j, i2).ColCode
                            .Rows(j - 1).Cells(i + 1).Value = strColCode(j, i2).ColBreakedown
                            .Rows(j - 1).Cells(i + 2).Value = strColCode(j, i2).ColName
                        End If
                    Next
                    i2 = i2 + 1

                Next

                ' Row 0 of the same column index now belongs to the inserted empty group.
                EditGrid(ColPos, 0).Selected = True
                Rtn = True

            Else
                MsgBox("項目を選択して下さい。", MsgBoxStyle.Critical, Text)
                Exit Function
            End If

        End With

        Return Rtn

    End Function

    ''' <summary>
    ''' Next free M_グループ key is the largest positive Code plus 1, or 1 when none exists; negative
    ''' Codes, which GroupEditIn reads as header rows, are left out.
    ''' </summary>
    Private Function MGroupMAXID() As Integer

        Dim strSQL As New StringBuilder

        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  MAX(Code) AS Codeの最大")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine("  Code > 0")

        Dim rsSisetuData As New Recordset
        rsSisetuData.Open(strSQL.ToString, DB)

        Try
            MGroupMAXID = If(IsDBNull(rsSisetuData.Fields("Codeの最大").Value) = True, 0, rsSisetuData.Fields("Codeの最大").Value) + 1

        Finally

            rsSisetuData.Close()
            rsSisetuData = Nothing

        End Try

    End Function

    ''' <summary>
    ''' Returns the highest 表示順番 stored for the current 種別, or 0 when that 種別 has no rows.
    ''' </summary>
    Private Function MGroupMAXPage() As Integer

        Dim strSQL As New StringBuilder

        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  MAX(表示順番) AS 表示順番の最大")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine("種別 = " & EditCodeType)

        Dim rsSisetuData As New Recordset
        rsSisetuData.Open(strSQL.ToString, DB)

        Try
            MGroupMAXPage = If(IsDBNull(rsSisetuData.Fields("表示順番の最大").Value), 0, rsSisetuData.Fields("表示順番の最大").Value)

        Finally

            rsSisetuData.Close()
            rsSisetuData = Nothing

        End Try

    End Function

    ''' <summary>
    ''' Prepares an empty layout for a new group type: GRID_MAX_LINES rows and 21 columns (seven
    ''' groups), with EditCodeType set to the largest 種別 plus 1, or 1 for an empty table. No row is
    ''' inserted here; AddMGroup later creates rows under the new 種別.
    ''' </summary>
    Private Function GroupAddNewIn() As Boolean

        Dim Rtn As Boolean = False

        Dim strSQL As New StringBuilder

        '種別MAXのデータを取得
        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  MAX(種別) AS 種別MAX")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ")

        Dim rsMgroupData As New Recordset
        rsMgroupData.Open(strSQL.ToString, DB)

        Try

            With EditGrid
                .RowCount = 0
                .ColumnCount = 2
                .RowCount = GRID_MAX_LINES
                .ColumnCount = 21
                EditGridWidth(100)
            End With

            EditCodeType = IIf(IsDBNull(rsMgroupData.Fields("種別MAX").Value) = False, rsMgroupData.Fields("種別MAX").Value, 0) + 1

            cmbGroupName.Text = ""
            cmbPrintTitle.Text = ""

            cmbGroupName.Focus()

        Finally

            rsMgroupData.Close()
            rsMgroupData = Nothing

        End Try

        Rtn = True

        Return Rtn

    End Function

    ''' <summary>
    ''' Loads the group type chosen in GroupGrid, whose column 0 holds the 種別 value. The header
    ''' record (negative Code, 表示順番 0) supplies the name and print title, and EditGridView fills the
    ''' grid. Returns True only when the header exists and EditGridView succeeds.
    ''' </summary>
    Private Function GroupEditIn() As Boolean

        Dim strSisetuCode As String
        Dim rsMgroupData As Recordset
        Dim criGridSel As DataGridViewRow = GroupGrid.CurrentRow
        Dim Rtn As Boolean = False

        ' With no current cell nothing is loaded and False is returned.
        If GroupGrid.CurrentCell Is Nothing Then Exit Function

        With GroupGrid

            Dim rowPos As Integer = .CurrentRow.Index
            strSisetuCode = GroupGrid.Item(0, rowPos).Value

            If IsNumeric(strSisetuCode) = True Then

                ' EditCodeType changes before the query, even when no header record turns up.
                EditCodeType = strSisetuCode

                Dim strSQL As New StringBuilder

                strSQL.AppendLine("SELECT")
                strSQL.AppendLine("  Code,")
                strSQL.AppendLine("  グループ名,")
                strSQL.AppendLine("  グループデータ,")
                strSQL.AppendLine("  種別,")
                strSQL.AppendLine("  表示順番,")
                strSQL.AppendLine("  グループ名_2,")
                strSQL.AppendLine("  印刷タイトル")
                strSQL.AppendLine("FROM")
                strSQL.AppendLine("  M_グループ")
                strSQL.AppendLine("WHERE")
                strSQL.AppendLine("  種別 = " & strSisetuCode.ToString)
                strSQL.AppendLine("  AND Code < 0")
                strSQL.AppendLine("  AND 表示順番 = 0")

                rsMgroupData = New Recordset
                rsMgroupData.Open(strSQL.ToString, DB)

                Try

                    'レコードがあるか判定
                    If Not rsMgroupData.EOF Then


                        cmbGroupName.Text = rsMgroupData.Fields("グループ名").Value.ToString
                        cmbPrintTitle.Text = rsMgroupData.Fields("印刷タイトル").Value.ToString

                        If EditGridView(strSisetuCode) = True Then
                            If CInt(rsMgroupData.Fields("表示順番").Value) = 0 Then
                                cmbGroupName.Text = rsMgroupData.Fields("グループ名").Value.ToString
                                cmbPrintTitle.Text = rsMgroupData.Fields("印刷タイトル").Value.ToString
                            End If
                            SelectedCell(1, 0)
                            Rtn = True

                            txtColTitle1.Text = ""
                            txtColTitle2.Text = ""

                        Else

                            txtColTitle1.Text = ""
                            txtColTitle2.Text = ""

                        End If

                    Else

                        ' Without a header record the name, title and column title boxes are
                        ' cleared.
                        cmbGroupName.Text = ""
                        cmbPrintTitle.Text = ""

                        txtColTitle1.Text = ""
                        txtColTitle2.Text = ""

                        GroupGridDisp("")

                    End If

                Finally

                    rsMgroupData.Close()
                    rsMgroupData = Nothing

                End Try


            Else

                ' Reached when column 0 of the selected row is not numeric.
                MsgBox("集計名を選択して下さい。", MsgBoxStyle.Critical, Text)

            End If

        End With

        Return Rtn

    End Function

End Class
