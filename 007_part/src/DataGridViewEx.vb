''' <summary>
''' Extends DataGridView so that Enter, Tab and the arrow keys move the current cell only to
''' editable, visible cells, and move focus to the next control on the form when the last cell is
''' current. ProcessDialogKey handles these keys when they arrive as dialog keys, and
''' ProcessDataGridViewKey handles them when the grid processes them itself; both use the cursorKey
''' test. Ctrl+C in a text editing cell copies only the selected text. ClassKamokuSort orders
''' stKamoku values by KamokuCode for ClassKamokuBS.
''' </summary>
Public Class DataGridViewEx
    Inherits DataGridView

    ''' <summary>
    ''' ダイアログキー(enter,tab,cursor,esc,F1~F12...)の入力を処理します
    ''' </summary>
    ''' <param name="KeyData">押されたキー</param>
    ''' <remarks>非GUI部分からバックグラウンドで呼ばれるためUIPermissionAttribute(SecurityAction.LinkDemand, Window:= UIPermissionWindow.AllWindows)の設定が必要です</remarks>
    <System.Security.Permissions.UIPermissionAttribute(System.Security.Permissions.SecurityAction.LinkDemand, Window:=System.Security.Permissions.UIPermissionWindow.AllWindows)> _
    Protected Overrides Function ProcessDialogKey(ByVal KeyData As System.Windows.Forms.Keys) As Boolean

        Dim start, i As Long, j, r As Integer
        Dim keyCode As Keys = KeyData And Keys.KeyCode

        ' The key is consumed even when nothing is selected, so the base Ctrl+C handling never
        ' runs while a text cell is being edited.
        If (KeyData And Keys.Control) = Keys.Control And keyCode = Keys.C AndAlso TypeOf EditingControl Is DataGridViewTextBoxEditingControl Then
            Dim ctl As DataGridViewTextBoxEditingControl
            ctl = EditingControl
            If Not ctl.SelectedText = "" Then
                Clipboard.SetDataObject(ctl.SelectedText)
            End If
            Return True
        End If

        ' KeyData still carries modifier bits, so Shift+Tab, Ctrl+Enter and similar combinations
        ' never equal these values and go straight to the base handling, as does any key while
        ' there is no current cell.
        If (KeyData <> Keys.Enter And KeyData <> Keys.Tab And Not cursorKey(KeyData)) OrElse CurrentCell Is Nothing Then
            Return MyBase.ProcessDialogKey(KeyData)
        End If

        ' Sets an upper bound on the cells scanned; for example, 3 rows by 4 columns gives 8. The
        ' loop also stops after the last row, whichever comes first.
        start = (Rows.Count - 1) * Columns.Count

        i = 0

        j = CurrentCell.ColumnIndex + 1
        r = CurrentCell.RowIndex

        ' Here every accepted key, including Left and Up, scans forward: first the rest of the
        ' current row, then each later row from column 0.
        Do While i <= start
            For index As Integer = j To Columns.Count - 1
                If Rows(r).Cells(index).ReadOnly = False And Rows(r).Cells(index).Visible = True Then
                    CurrentCell = Rows(r).Cells(index)
                    Return True
                End If
                i = i + 1
            Next
            j = 0
            If r >= Rows.Count - 1 Then Exit Do
            r = r + 1
        Loop
        ' Reached when no editable visible cell follows. Focus moves to the next control only if
        ' the current cell is the very last one; otherwise the base handler gets the key.
        If (CurrentCell.RowIndex = Rows.Count - 1) And (CurrentCell.ColumnIndex = Columns.Count - 1) Then
            Me.FindForm.SelectNextControl(Me.FindForm.ActiveControl, True, True, True, True)
            Return True
        End If

        Return MyBase.ProcessDialogKey(KeyData)
    End Function

    ''' <summary>
    ''' dataGridViewのキー処理
    ''' </summary>
    ''' <param name="e">キーイベントパラメーター</param>
    ''' <returns>キーがDataGridViewでの特殊なキー(enter,tab,カーソルキーなど)の場合True。それ以外はfalse</returns>
    ''' <remarks></remarks>
    <System.Security.Permissions.SecurityPermissionAttribute(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean

        Dim start, i As Long, j, r As Integer

        start = (Rows.Count - 1) * Columns.Count

        ' e.KeyCode drops modifier bits, so unlike ProcessDialogKey, Shift+Tab or Ctrl+Right are
        ' still handled here.
        If (e.KeyCode <> Keys.Enter And e.KeyCode <> Keys.Tab And Not cursorKey(e.KeyCode)) OrElse CurrentCell Is Nothing Then
            Return False
        End If

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Right Then
            i = 0

            j = CurrentCell.ColumnIndex + 1
            r = CurrentCell.RowIndex

            Do While i <= start
                For index As Integer = j To Columns.Count - 1
                    If Rows(r).Cells(index).ReadOnly = False And Rows(r).Cells(index).Visible = True Then
                        CurrentCell = Rows(r).Cells(index)
                        e.Handled = True
                        Return True
                    End If
                    i = i + 1
                Next
                j = 0
                If r >= Rows.Count - 1 Then Exit Do
                r = r + 1
            Loop
        ElseIf e.KeyCode = Keys.Left Then

            j = CurrentCell.ColumnIndex - 1
            r = CurrentCell.RowIndex
            ' i is the linear index of the start position and is counted down as cells are
            ' checked. Example: row 2, column 0 in a 4-column grid gives j = -1 and i = 7. The
            ' inner loop then runs no times, and the scan continues from the last column of row 1.
            i = r * Columns.Count + j

            Do While i >= 0
                For index As Integer = j To 0 Step -1
                    If Rows(r).Cells(index).ReadOnly = False And Rows(r).Cells(index).Visible = True Then
                        CurrentCell = Rows(r).Cells(index)
                        e.Handled = True
                        Return True
                    End If
                    i = i - 1
                Next
                j = Columns.Count - 1
                If r <= 0 Then Exit Do
                r = r - 1
            Loop
        ElseIf e.KeyCode = Keys.Down Then
            Dim c, r2 As Integer
            c = CurrentCell.ColumnIndex
            r2 = CurrentCell.RowIndex + 1
            ' Down and Up stay in the current column and take the nearest editable visible cell
            ' below or above.
            For r = r2 To Rows.Count - 1 Step 1
                If Rows(r).Cells(c).ReadOnly = False AndAlso Rows(r).Cells(c).Visible = True Then
                    CurrentCell = Rows(r).Cells(c)
                    e.Handled = True
                    Return True
                End If
            Next

        ElseIf e.KeyCode = Keys.Up Then
            Dim c, r2 As Integer
            c = CurrentCell.ColumnIndex
            r2 = CurrentCell.RowIndex - 1
            For r = r2 To 0 Step -1
                If Rows(r).Cells(c).ReadOnly = False AndAlso Rows(r).Cells(c).Visible = True Then
                    CurrentCell = Rows(r).Cells(c)
                    e.Handled = True
                    Return True
                End If
            Next

        ElseIf e.KeyCode = Keys.PageDown Then
        ElseIf e.KeyCode = Keys.PageUp Then
        End If
        ' Reaching this point means no cell was selected. The function then ends without a Return
        ' and yields False, so the key is reported as unhandled.
        If (CurrentCell.RowIndex = Rows.Count - 1) And (CurrentCell.ColumnIndex = Columns.Count - 1) Then
            Me.FindForm.SelectNextControl(Me.FindForm.ActiveControl, True, True, True, True)
        End If
    End Function

    ''' <summary>
    ''' Raw values are compared, so an arrow key with any modifier bit set returns False.
    ''' </summary>
    Private Function cursorKey(ByVal keyCode As Integer) As Boolean
        If keyCode = Keys.Up Or keyCode = Keys.Down Or keyCode = Keys.Left Or keyCode = Keys.Right Then Return True
        Return False
    End Function

End Class

Public Class ClassKamokuSort
    Implements IComparer
    ' aとbを比較する
    'aがbよりも小さい時は、負の数
    'aとbが等しい時は、0
    'aがbよりも大きい時は、正の数を返す
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
        Implements System.Collections.IComparer.Compare

        ' Both arguments must be stKamoku values. The difference of the two KamokuCode values
        ' gives the sign, so the sort is ascending.
        Dim kamokuA As ClassKamoku.stKamoku = x
        Dim kamokuB As ClassKamoku.stKamoku = y
        Return kamokuA.KamokuCode - kamokuB.KamokuCode

    End Function
End Class
