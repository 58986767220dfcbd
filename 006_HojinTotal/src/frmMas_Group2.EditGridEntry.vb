' Saves the group grid's layout back into the M_グループ table for the code type in EditCodeType.
' EditGridEntry loads every row of that type into an updatable ADO recordset. It then walks the
' grid's three-column groups from right to left, updating or adding a row for each group up to the
' rightmost non-blank one. It deletes the stored rows of blank groups beyond that point. Grid
' drawing is suspended for the pass, and the Finally block restores it and closes the recordset.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Text

Partial Friend Class frmMas_Group2
    Inherits System.Windows.Forms.Form

    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents FrameTop As System.Windows.Forms.GroupBox
    Private WithEvents cmbGroupName As System.Windows.Forms.ComboBox
    Private WithEvents CheckBreakedown As System.Windows.Forms.CheckBox
    Private WithEvents txtColTitle1 As System.Windows.Forms.TextBox
    Private WithEvents txtColTitle2 As System.Windows.Forms.TextBox
    Private WithEvents _Label1_0 As System.Windows.Forms.Label
    Private WithEvents _Label1_1 As System.Windows.Forms.Label
    Private WithEvents _Label2_0 As System.Windows.Forms.Label
    Private WithEvents _Label2_1 As System.Windows.Forms.Label
    Private WithEvents btnMoveRiht As System.Windows.Forms.Button
    Private WithEvents btnMoveLeft As System.Windows.Forms.Button
    Private WithEvents cmbPrintTitle As System.Windows.Forms.ComboBox
    Private WithEvents optPaperSize_A3 As System.Windows.Forms.RadioButton
    Private WithEvents optPaperSize_A4V As System.Windows.Forms.RadioButton
    Private WithEvents BottomPanel As System.Windows.Forms.Panel
    Private WithEvents groupMainBotton As System.Windows.Forms.GroupBox
    Private WithEvents btnVotesCopy As System.Windows.Forms.Button
    Private WithEvents btnSpaceIns As System.Windows.Forms.Button
    Private WithEvents btnSumIns As System.Windows.Forms.Button
    Private WithEvents btnKeiriIns As System.Windows.Forms.Button
    Private WithEvents btnItemDelete As System.Windows.Forms.Button
    Private WithEvents btnPrint As System.Windows.Forms.Button
    Private WithEvents btnClose As System.Windows.Forms.Button
    Private WithEvents btnVotesIns As System.Windows.Forms.Button
    Private WithEvents btnVotesDelete As System.Windows.Forms.Button
    Private WithEvents btnVotesEdit As System.Windows.Forms.Button
    Private WithEvents TreeView1 As System.Windows.Forms.TreeView

    '**********************************************************
    'メニューで選択されたコード種別でのグループテーブルの再入力
    '
    '**********************************************************
    Private Sub EditGridEntry()
        Dim i, j As Integer
        Dim n As Integer
        Dim lngArr() As Integer
        Dim flag As Boolean

        ' EditCodeType is appended unquoted, so it must hold a numeric type value; loading the
        ' whole type at once lets the Filter calls below find rows by Code without further
        ' queries.
        Dim strSql As New StringBuilder
        strSql.AppendLine("SELECT")
        strSql.AppendLine("  Code,")
        strSql.AppendLine("  グループデータ,")
        strSql.AppendLine("  種別,")
        strSql.AppendLine("  表示順番")
        strSql.AppendLine("FROM")
        strSql.AppendLine("  M_グループ")
        strSql.AppendLine("WHERE")
        strSql.AppendLine("  種別 = " & EditCodeType)
        Dim rs As New ADODB.Recordset
        ' The dynamic cursor with pessimistic locking makes the recordset updatable, which Update,
        ' AddNew and Delete below depend on.
        rs.Open(strSql.ToString(), DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

        Try
            ' Repainting is turned off so header changes are not drawn one by one; Finally turns
            ' it back on even if a database call throws.
            SetRedraw(EditGrid.Handle, 0)

            With EditGrid
                ' The loop runs whenever the recordset is open, including when no rows of this type
                ' exist yet.
                If rs.State = ObjectStateEnum.adStateOpen Then
                    flag = False
                    ' Each group spans three columns, so i is a group's first column and i + 2 its
                    ' last; scanning right to left makes the first non-blank group found mark the
                    ' end of the saved layout.
                    For i = .ColumnCount - 3 To 0 Step -3
                        If Trim(EditGrid.Item(i + 2, 0).Value) <> "" Or Trim(EditGrid.Item(i + 2, 0).Value) <> "" And _
                        Trim(EditGrid.Columns(i + 2).HeaderCell.Value) <> "" Or Trim(EditGrid.Columns(i + 2).HeaderCell.Value) <> "" Then
                            ' Once set, flag stays true, so every group left of the rightmost
                            ' non-blank one is saved even when it is blank itself.
                            flag = True
                            ' j is the group's 1-based position from the left; with nine columns
                            ' and i = 6, j = 3.
                            j = ((i / 3) + 1)
                            n = 0
                        End If
                        If flag = True Then
                            ' A header without a numeric code is given one before the lookup.
                            If Not IsNumeric(EditGrid.Columns(i).HeaderCell.Value) Then     'コードの指定がない場合'
                                .Columns(i).HeaderText = MGroupMAXID()
                            End If
                            ReDim lngArr(n)
                            lngArr(n) = EditGrid.Columns(i).HeaderCell.Value
                            ' The filter narrows the recordset to this code; EOF means no row of
                            ' this type holds it yet.
                            rs.Filter = "Code =" & EditGrid.Columns(i).HeaderCell.Value.ToString
                            If Not rs.EOF Then
                                rs.Fields("表示順番").Value = j
                                rs.Fields("種別").Value = EditCodeType                              'チェックする
                                rs.Update()
                            Else
                                ' The new row's code comes from MGroupMAXID, not from the header
                                ' value.
                                rs.AddNew()
                                rs.Fields("Code").Value = MGroupMAXID()
                                rs.Fields("表示順番").Value = j
                                rs.Fields("種別").Value = EditCodeType                              'チェックする
                                rs.Update()
                            End If
                            ' Decrementing j keeps it equal to i / 3 + 1 for the next group to the
                            ' left, so i = 3 gives j = 2.
                            j = j - 1
                            n = n + 1
                        Else
                            ' Groups right of the last non-blank one lose their stored row when
                            ' their header holds a code.
                            If IsNumeric(EditGrid.Columns(i).HeaderCell.Value) Then
                                rs.Filter = "Code =" & EditGrid.Columns(i).HeaderCell.Value.ToString
                                If Not rs.EOF Then
                                    rs.Delete(AffectEnum.adAffectCurrent)
                                End If
                            End If
                        End If
                    Next i
                End If
            End With
        Finally
            ' Closing here releases the locked recordset whether or not the loop finished.
            rs.Close()
            rs = Nothing

            SetRedraw(EditGrid.Handle, -1)
            EditGrid.Refresh()
        End Try
        EditGrid.Focus()
    End Sub
End Class
