' Saves the display order of grouped grid columns into the K_開示拠点 table for the current type
' (EditCodeType). EditGridEntry opens a locked recordset of that type's rows and walks EditGrid in
' blocks of three columns from right to left. Blocks at or left of the rightmost filled block are
' written with their position as 表示順番, inserting rows for new codes. Blocks right of it have their
' stored rows deleted. Grid redraw stays off during the pass and is always restored in Finally.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Text

Partial Friend Class frmKaijiKyoten
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで必要です。"
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents FrameTop As System.Windows.Forms.GroupBox
    Private WithEvents cmbGroupName As System.Windows.Forms.ComboBox
    Private WithEvents txtColTitle1 As System.Windows.Forms.TextBox
    Private WithEvents txtColTitle2 As System.Windows.Forms.TextBox
    Private WithEvents _Label1_0 As System.Windows.Forms.Label

    Private WithEvents _Label1_1 As System.Windows.Forms.Label

    Private WithEvents btnMoveRiht As System.Windows.Forms.Button
    Private WithEvents btnMoveLeft As System.Windows.Forms.Button
    Private WithEvents BottomPanel As System.Windows.Forms.Panel
    Private WithEvents groupMainBotton As System.Windows.Forms.GroupBox
    Private WithEvents btnVotesCopy As System.Windows.Forms.Button
    Private WithEvents btnKeiriIns As System.Windows.Forms.Button
    Private WithEvents btnItemDelete As System.Windows.Forms.Button
    Private WithEvents btnPrint As System.Windows.Forms.Button
    Private WithEvents btnClose As System.Windows.Forms.Button
    Private WithEvents btnVotesIns As System.Windows.Forms.Button
    Private WithEvents btnVotesDelete As System.Windows.Forms.Button
    Private WithEvents btnVotesEdit As System.Windows.Forms.Button
    Private WithEvents TreeView1 As System.Windows.Forms.TreeView
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents btnSpaceIns As System.Windows.Forms.Button

#End Region

    '開示拠点の表示順番を登録します。
    Private Sub EditGridEntry()
		
		Dim SybCode() As Integer
		Dim Bunbo As Integer
		Dim f As Boolean
		Dim i As Integer
        Dim wrs As ADODB.Recordset
        Dim SQL As New StringBuilder
		Dim iHeight As Integer

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  Code,")
        SQL.AppendLine("  グループデータ,")
        SQL.AppendLine("  種別,")
        SQL.AppendLine("  表示順番")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  K_開示拠点")
        SQL.AppendLine("WHERE")
        ' The recordset holds only rows of this type, so each later Filter by Code sees just this
        ' type's rows.
        SQL.AppendLine("  種別 = " & EditCodeType)

        wrs = New ADODB.Recordset
        ' A dynamic cursor with pessimistic locking lets each Update, AddNew and Delete below
        ' write straight back to the table.
        wrs.Open(SQL.ToString(), DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

        Try
            ' Redraw stays off until the Finally block, so header changes made during the loop are
            ' not painted one by one.
            Call SetRedraw(EditGrid.Handle, False)

            With EditGrid

                ' The loop runs even when no rows of this type exist yet, so filled groups are added
                ' on the first save.
                If wrs.State = ObjectStateEnum.adStateOpen Then
                    f = False
                    ' Each block is three columns: column i carries the stored Code in its header,
                    ' and column i+2 decides whether the block has content.
                    For i = .ColumnCount - 3 To 0 Step -3

                        ' True when the first-row cell or the header of the block's third column
                        ' is non-blank.
                        If Trim(Me.EditGrid(i + 2, 0).Value) <> "" Or Trim(Me.EditGrid(i + 2, 0).Value) <> "" And Trim(EditGrid.Columns(i + 2).HeaderCell.Value) <> "" Or Trim(EditGrid.Columns(i + 2).HeaderCell.Value) <> "" Then
                            f = True
                            ' The order is the block's 1-based position, e.g. i = 6 gives 6 / 3 +
                            ' 1 = 3.
                            iHeight = CInt((i / 3) + 1)
                            Bunbo = 0
                        End If

                        ' f is never reset, so once the rightmost filled block is found, every
                        ' block to its left is saved, even an empty one.
                        If f = True Then
                            '項目名称のコードチェック(ｺｰﾄﾞ存在無しなら新規登録)
                            If IsNumeric(EditGrid.Columns(i).HeaderCell.Value) = False Then
                                ' A non-numeric header marks a block with no stored code yet, so
                                ' it gets a new id before the Filter below uses it.
                                .Columns(i).HeaderText = MGroupMAXID()
                            End If

                            ReDim SybCode(Bunbo)

                            SybCode(Bunbo) = EditGrid.Columns(i).HeaderCell.Value

                            With wrs
                                .Filter = "Code =" & Me.EditGrid.Columns(i).HeaderCell.Value.ToString

                                If .EOF = False Then
                                    .Fields("表示順番").Value = iHeight
                                    .Fields("種別").Value = EditCodeType
                                    .Update()
                                Else
                                    ' No row matched the code, so a new row is inserted for this
                                    ' block.
                                    .AddNew()
                                    .Fields("Code").Value = MGroupMAXID()
                                    .Fields("表示順番").Value = iHeight
                                    .Fields("種別").Value = EditCodeType
                                    .Update()
                                End If

                            End With

                            ' The next block to the left gets one less, matching its own position
                            ' unless a filled block resets iHeight.
                            iHeight = iHeight - 1
                            Bunbo = Bunbo + 1
                        Else

                            ' Only blocks right of every filled block reach here; rows are deleted
                            ' only when the header holds a numeric stored code.
                            If IsNumeric(EditGrid.Columns(i).HeaderCell.Value) = True Then
                                With wrs
                                    .Filter = "Code =" & Me.EditGrid.Columns(i).HeaderCell.Value.ToString
                                    If .EOF = False Then
                                        .Delete()
                                    End If
                                End With

                            End If
                        End If
                    Next
                End If
            End With

        Finally
            ' Closing here releases the locked recordset even if an update above throws.
            wrs.Close()
            wrs = Nothing

            Call SetRedraw(EditGrid.Handle, True)

            EditGrid.Refresh()

        End Try

        ' Focus returns to the grid after the save, whether or not any rows changed.
        EditGrid.Focus()

	End Sub
End Class
