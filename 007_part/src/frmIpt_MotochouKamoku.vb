' Shows a grid of accounting subjects of one kind and lets the user mark rows for printing by
' double-clicking them. The constructor picks one of four loaders by subject kind: three build
' rows from the ClassKamokuBS, ClassKamokuCF or ClassKamokuPL lists, and one queries M_科目 directly
' through DB. Each row's print state is stored as an enumPrintIcon number in its COL_IN_OUT cell,
' written by SetPrintIcon and the double-click handler. The CellFormatting handler turns that
' number into one of the bitmaps cached in Load for the COL_ICONS column. PrintSelect, set by the
' caller, decides whether double-clicks toggle any number of rows or keep a single marked row.
Imports 社福財務.ClassKamoku
Imports 社福財務.ClassKamokuBS
Imports 社福財務.ClassKamokuCF
Imports 社福財務.ClassKamokuPL

Imports System
Imports System.Text
Imports ADODB

Partial Public Class frmIpt_MotochouKamoku

    ''' <summary>
    ''' Print states kept as plain numbers in each row's COL_IN_OUT cell. IconNone is zero, so an
    ''' empty cell, which converts to 0, reads as unmarked.
    ''' </summary>
    Enum enumPrintIcon
        IconNone = 0
        IconPrint = 1
        IconPrintNow = 2
        IconPrintMiss = 3
        IconPrintOk = 4
    End Enum

    ''' <summary>
    ''' Used directly as cell indexes, so each value must match the position of the matching column
    ''' in the grid's designer column order.
    ''' </summary>
    Enum enumGrid
        COL_KOTEI_CODE = 0
        COL_KAMOKU_TYPE = 1
        COL_IN_OUT = 2
        COL_ICONS = 3
        COL_KAMOKU_CODE = 4
        COL_KAMOKU_NAME = 5
        COL_INPUT_NAME = 6
        COL_PARENT = 7
        COL_HANDL_TYPE = 8
        COL_SYUKEI_CODE = 9
    End Enum

    ''' <summary>
    ''' Supplied by the caller through the constructor. Only the CF and PL loaders move it.
    ''' </summary>
    Dim ProgressBar1 As ProgressBar
    ''' <summary>
    ''' Bitmaps are built once in Load and reused by every CellFormatting call. If Load fails to
    ''' build them, they stay Nothing and the icons draw blank.
    ''' </summary>
    Dim imgPRN As Image
    Dim imgPRN_Now As Image
    Dim imgPRN_Miss As Image
    Dim imgPRN_OK As Image

    ''' <summary>
    ''' Read only by the double-click handler: 3 toggles rows independently, 4 keeps exactly one
    ''' marked row, and any other value, including the default -1, ignores double-clicks.
    ''' </summary>
    Public PrintSelect As Integer = -1

    ''' <summary>
    ''' The grid is filled here, before Load runs. A kamokuType not matched by the Select leaves the
    ''' grid empty.
    ''' </summary>
    Public Sub New(ByVal kamokuType As ClassKamoku.KamokuType, ByVal ProgressBar As ProgressBar)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ProgressBar1 = ProgressBar
        Select Case kamokuType
            Case ClassKamoku.KamokuType.KamokuBS
                DispTaisyaku()
            Case ClassKamoku.KamokuType.KamokuCF
                DispShikin()
            Case ClassKamoku.KamokuType.KamokuPL
                DispJigyou()
            Case ClassKamoku.KamokuType.KamokuSonota
                DispTypeSonota()
        End Select

    End Sub

    ''' <summary>
    ''' Only the state number is written. The image changes when the grid next formats the COL_ICONS
    ''' cell. A value outside the five cases leaves the cell unchanged.
    ''' </summary>
    Public Sub SetPrintIcon(ByVal rowData As DataGridViewRow, ByVal imageNo As enumPrintIcon)

        Select Case imageNo
            Case enumPrintIcon.IconNone
                rowData.Cells(enumGrid.COL_IN_OUT).Value = enumPrintIcon.IconNone
            Case enumPrintIcon.IconPrint
                rowData.Cells(enumGrid.COL_IN_OUT).Value = enumPrintIcon.IconPrint
            Case enumPrintIcon.IconPrintNow
                rowData.Cells(enumGrid.COL_IN_OUT).Value = enumPrintIcon.IconPrintNow
            Case enumPrintIcon.IconPrintMiss
                rowData.Cells(enumGrid.COL_IN_OUT).Value = enumPrintIcon.IconPrintMiss
            Case enumPrintIcon.IconPrintOk
                rowData.Cells(enumGrid.COL_IN_OUT).Value = enumPrintIcon.IconPrintOk
        End Select

    End Sub

    ''' <summary>
    ''' Sets the fonts and turns on double buffering through the non-public DoubleBuffered property,
    ''' which cannot be set from outside the control otherwise.
    ''' </summary>
    Private Sub frmIpt_MotochouKamoku_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        gridKamoku.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("MS UI Gothic", 9)
        gridKamoku.RowsDefaultCellStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
        'ダブルバッファリングの設定
        Dim ins As System.Reflection.PropertyInfo = GetType(DataGridView).GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        ins.SetValue(gridKamoku, True, Nothing)

        ' Any failure in this block is swallowed, so the form still opens without icons.
        Try
            imgPRN = My.Resources.icoPRN.ToBitmap()
            imgPRN_Now = My.Resources.icoPRN_NOW.ToBitmap()
            imgPRN_Miss = My.Resources.icoPRN_MISS.ToBitmap()
            imgPRN_OK = My.Resources.icoPRN_OK.ToBitmap()

            'DataGridViewImageColumn 型のインスタンスを取得する
            Dim tempImageColumn As DataGridViewImageColumn
            ' The cast requires COL_ICONS to be an image column in the designer. Setting NullValue
            ' to Nothing makes unmarked rows show blank instead of the column's default
            ' placeholder image.
            tempImageColumn = DirectCast(gridKamoku.Columns(enumGrid.COL_ICONS), DataGridViewImageColumn)
            'セル・スタイルに関するオブジェクトを取得する
            With tempImageColumn.DefaultCellStyle()
                '何も表示しない画像とする
                .NullValue = Nothing
            End With
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Balance-sheet loader. It uses BS_SyukeiCode for the summary column and does not touch the
    ''' progress bar.
    ''' </summary>
    Private Sub DispTaisyaku()

        Cursor.Current = MousePoint_1

        gridKamoku.SuspendLayout()

        Try
            Dim m_CLS_Kamoku As New ClassKamokuBS(BusinessType, ClassKamoku.KamokuListMode.None)
            Dim itmKamoku As stKamoku, stData As stKamoku
            Dim iRowIndex As Integer
            gridKamoku.Rows.Clear()
            For Each stData In m_CLS_Kamoku.List
                itmKamoku = CType(stData, stKamoku)
                ' The KAMOKU_UTI_TOUKI_KURIKOSI subject is never added to this grid, so it can
                ' never be marked for printing.
                If itmKamoku.KoteiCode <> ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_UTI_TOUKI_KURIKOSI Then
                    iRowIndex = gridKamoku.Rows.Add()
                    gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KOTEI_CODE).Value = itmKamoku.KoteiCode
                    gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_TYPE).Value = itmKamoku.Syubetu

                    ' Codes of zero or below show as a blank cell. For example, KamokuCode 0
                    ' displays "" while 105 displays 105.
                    If itmKamoku.KamokuCode > 0 Then
                        gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_CODE).Value = itmKamoku.KamokuCode
                    Else
                        gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_CODE).Value = ""
                    End If
                    ' COL_INPUT_NAME gets the name passed through SpaceKamokuName with the
                    ' subject's Syubetu. COL_KAMOKU_NAME gets the print name unchanged.
                    gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_INPUT_NAME).Value = ClassKamoku.SpaceKamokuName(itmKamoku.Syubetu, itmKamoku.KamokuName)
                    gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_PARENT).Value = itmKamoku.ParentRecord
                    gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_HANDL_TYPE).Value = itmKamoku.SyoriKubun
                    gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_NAME).Value = itmKamoku.PrintKamokuName
                    gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_SYUKEI_CODE).Value = itmKamoku.BS_SyukeiCode
                    ' Rows with Syubetu 0 and a positive KoteiCode are passed to ColorGridRow.
                    ' With VB's And, both tests are evaluated for every row.
                    If itmKamoku.Syubetu = 0 And itmKamoku.KoteiCode > 0 Then
                        ColorGridRow(gridKamoku.Rows(iRowIndex), &HFFECEC)
                    End If
                End If
            Next

            ' The column settings are reapplied after filling, so header clicks cannot sort the
            ' rows. Sorting would break the order the list supplies.
            gridKamoku.DefaultCellStyle.Font = New Font(gridKamoku.DefaultCellStyle.Font.FontFamily, 9.0!)
            Dim columnSort As DataGridViewColumn
            For Each columnSort In gridKamoku.Columns
                columnSort.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            gridKamoku.AllowUserToResizeColumns = False
            gridKamoku.AllowUserToResizeRows = False
            gridKamoku.AllowUserToDeleteRows = False
        Finally
            Cursor.Current = MousePoint_0
            gridKamoku.ResumeLayout()
        End Try

    End Sub

    ''' <summary>
    ''' Cash-flow loader. It uses CFPL_SyukeiCode and advances the caller's progress bar once per
    ''' subject.
    ''' </summary>
    Private Sub DispShikin()

        Cursor.Current = MousePoint_1

        gridKamoku.SuspendLayout()

        Try
            Dim m_CLS_Kamoku As New ClassKamokuCF(BusinessType, ClassKamoku.KamokuListMode.None)
            Dim itmKamoku As stKamoku
            Dim iRowIndex As Integer

            ProgressBar1.Minimum = 0
            ProgressBar1.Value = 0
            ' Maximum equals the subject count, so each row adds one step. For 40 subjects, the
            ' bar runs from 0 to 40.
            ProgressBar1.Maximum = m_CLS_Kamoku.List.Count

            gridKamoku.Rows.Clear()
            For Each stData As stKamoku In m_CLS_Kamoku.List
                itmKamoku = CType(stData, stKamoku)

                iRowIndex = gridKamoku.Rows.Add()
                gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KOTEI_CODE).Value = itmKamoku.KoteiCode
                gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_TYPE).Value = itmKamoku.Syubetu

                If itmKamoku.KamokuCode > 0 Then
                    gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_CODE).Value = itmKamoku.KamokuCode
                Else
                    gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_CODE).Value = ""
                End If
                gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_INPUT_NAME).Value = ClassKamoku.SpaceKamokuName(itmKamoku.Syubetu, itmKamoku.KamokuName)
                gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_PARENT).Value = itmKamoku.ParentRecord
                gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_HANDL_TYPE).Value = itmKamoku.SyoriKubun
                If itmKamoku.Syubetu <= 1 Then
                    gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_NAME).Value = itmKamoku.PrintKamokuName
                Else
                    gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_NAME).Value = itmKamoku.PrintKamokuName
                End If
                gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_SYUKEI_CODE).Value = itmKamoku.CFPL_SyukeiCode

                ' The guard keeps Value from exceeding Maximum, which would throw.
                If ProgressBar1.Value < ProgressBar1.Maximum Then
                    ProgressBar1.Value = ProgressBar1.Value + 1
                End If

                If itmKamoku.Syubetu = 0 And itmKamoku.KoteiCode > 0 Then
                    ColorGridRow(gridKamoku.Rows(iRowIndex), &HFFECEC)
                End If
            Next

            ' Cleared only after a loop that completes, so the bar reads empty for the next user.
            ProgressBar1.Value = 0

            gridKamoku.DefaultCellStyle.Font = New Font(gridKamoku.DefaultCellStyle.Font.FontFamily, 9.0!)
            Dim columnSort As DataGridViewColumn
            For Each columnSort In gridKamoku.Columns
                columnSort.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            gridKamoku.AllowUserToResizeColumns = False
            gridKamoku.AllowUserToResizeRows = False
            gridKamoku.AllowUserToDeleteRows = False
        Finally
            Cursor.Current = MousePoint_0
            gridKamoku.ResumeLayout()
        End Try

    End Sub

    ''' <summary>
    ''' Activity-statement loader. Unlike the other loaders, it does not clear the grid first, so
    ''' rows are appended to whatever the grid already holds.
    ''' </summary>
    Private Sub DispJigyou()

        Cursor.Current = MousePoint_1

        ' Redraw is switched off with SetRedraw instead of SuspendLayout. The matching call with 1
        ' sits in Finally, so drawing resumes even if loading throws.
        SetRedraw(Me.gridKamoku.Handle, 0)

        Try
            Dim m_CLS_Kamoku As New ClassKamokuPL(BusinessType, ClassKamoku.KamokuListMode.None)
            Dim itmKamoku As stKamoku
            Dim iRowIndex As Integer

            ProgressBar1.Minimum = 0
            ProgressBar1.Value = 0
            ProgressBar1.Maximum = m_CLS_Kamoku.List.Count

            For Each stData As stKamoku In m_CLS_Kamoku.List
                itmKamoku = CType(stData, stKamoku)

                iRowIndex = gridKamoku.Rows.Add()
                gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KOTEI_CODE).Value = itmKamoku.KoteiCode
                gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_TYPE).Value = itmKamoku.Syubetu

                If itmKamoku.KamokuCode > 0 Then
                    gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_CODE).Value = itmKamoku.KamokuCode
                Else
                    gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_CODE).Value = ""
                End If
                gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_INPUT_NAME).Value = ClassKamoku.SpaceKamokuName(itmKamoku.Syubetu, itmKamoku.KamokuName)
                gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_PARENT).Value = itmKamoku.ParentRecord
                gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_HANDL_TYPE).Value = itmKamoku.SyoriKubun
                If itmKamoku.Syubetu <= 1 Then
                    gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_NAME).Value = itmKamoku.PrintKamokuName
                Else
                    gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_NAME).Value = itmKamoku.PrintKamokuName
                End If
                gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_SYUKEI_CODE).Value = itmKamoku.CFPL_SyukeiCode

                If ProgressBar1.Value < ProgressBar1.Maximum Then
                    ProgressBar1.Value = ProgressBar1.Value + 1
                End If

                If itmKamoku.Syubetu = 0 And itmKamoku.KoteiCode > 0 Then
                    ColorGridRow(gridKamoku.Rows(iRowIndex), &HFFECEC)
                End If
            Next

            ProgressBar1.Value = 0

            gridKamoku.DefaultCellStyle.Font = New Font(gridKamoku.DefaultCellStyle.Font.FontFamily, 9.0!)
            Dim columnSort As DataGridViewColumn
            For Each columnSort In gridKamoku.Columns
                columnSort.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            gridKamoku.AllowUserToResizeColumns = False
            gridKamoku.AllowUserToResizeRows = False
            gridKamoku.AllowUserToDeleteRows = False
        Finally
            Cursor.Current = MousePoint_0
            SetRedraw(Me.gridKamoku.Handle, 1)
            ' Forces a repaint once drawing is re-enabled.
            gridKamoku.Refresh()
        End Try

    End Sub

    ''' <summary>
    ''' Loads only rows from M_科目 matching the current business type and the KAMOKU_SYOGUTI fixed
    ''' code, in 表示コード order. It does not use the class lists.
    ''' </summary>
    Private Sub DispTypeSonota()

        Cursor.Current = MousePoint_1
        gridKamoku.SuspendLayout()

        Try
            Dim m_SQL As New StringBuilder()
            m_SQL.AppendLine("SELECT")
            m_SQL.AppendLine("  *")
            m_SQL.AppendLine("FROM")
            m_SQL.AppendLine("  M_科目")
            m_SQL.AppendLine("WHERE")
            m_SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
            m_SQL.AppendLine("  AND 固定コード = " & ClassKamoku.KAMOKU_SONOTA.KAMOKU_SYOGUTI)
            m_SQL.AppendLine("  AND 使用 = True")
            m_SQL.AppendLine("ORDER BY")
            m_SQL.AppendLine("  M_科目.表示コード")

            Dim m_rsData As New ADODB.Recordset
            ' The recordset is forward-only and read-only, because the loop reads each record once
            ' with MoveNext.
            m_rsData.Open(m_SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                gridKamoku.Rows.Clear()

                Dim iRowIndex As Integer
                With m_rsData
                    While .EOF = False
                        iRowIndex = gridKamoku.Rows.Add()
                        gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KOTEI_CODE).Value = .Fields("固定コード").Value
                        gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_TYPE).Value = .Fields("種別").Value

                        ' As in the other loaders, a 科目コード of zero or below shows as blank.
                        If .Fields("科目コード").Value > 0 Then
                            gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_CODE).Value = .Fields("科目コード").Value
                        Else
                            gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_CODE).Value = ""
                        End If
                        gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_INPUT_NAME).Value = .Fields("科目名").Value
                        ' These rows carry no parent record, so COL_PARENT is set to False.
                        gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_PARENT).Value = False
                        gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_HANDL_TYPE).Value = .Fields("処理区分").Value
                        If .Fields("種別").Value = 0 Then
                        End If
                        ' Here COL_INPUT_NAME holds the raw name, while COL_KAMOKU_NAME gets the
                        ' name passed through SpaceKamokuName with 種別 minus one. This is the
                        ' reverse of where the list-based loaders put the formatted name.
                        gridKamoku.Rows(iRowIndex).Cells(enumGrid.COL_KAMOKU_NAME).Value = ClassKamoku.SpaceKamokuName((.Fields("種別").Value - 1), CType(.Fields("科目名").Value, String))

                        .MoveNext()
                    End While
                End With
            Finally
                ' The inner Finally closes the recordset even when filling the grid throws. The
                ' outer Finally then restores the cursor and layout.
                m_rsData.Close()
            End Try

        Finally
            Cursor.Current = MousePoint_0
            gridKamoku.ResumeLayout()
        End Try

    End Sub

    ''' <summary>
    ''' Chooses the image for COL_ICONS from the state number in the same row's COL_IN_OUT cell.
    ''' Changing the state and repainting is enough to change the icon.
    ''' </summary>
    Private Sub gridKamoku_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridKamoku.CellFormatting

        Dim dgv As DataGridView = CType(sender, DataGridView)

        If e.ColumnIndex = enumGrid.COL_ICONS Then

            Try

                ' An empty state cell converts to 0 and shows no image. A value that cannot
                ' convert throws, and the empty Catch leaves the formatted value as it was.
                Select Case CType(dgv(enumGrid.COL_IN_OUT, e.RowIndex).Value, Integer)
                    Case enumPrintIcon.IconNone
                        e.Value = Nothing
                        Exit Sub
                    Case enumPrintIcon.IconPrint
                        ' The cached image is handed out on each formatting call, so the grid
                        ' shares it instead of receiving a new copy.
                        e.Value = imgPRN
                        Exit Sub
                    Case enumPrintIcon.IconPrintNow
                        e.Value = imgPRN_Now
                        Exit Sub
                    Case enumPrintIcon.IconPrintMiss
                        e.Value = imgPRN_Miss
                        Exit Sub
                    Case enumPrintIcon.IconPrintOk
                        e.Value = imgPRN_OK
                        Exit Sub
                End Select
            Catch

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Marks rows for printing according to PrintSelect. Only rows whose COL_KAMOKU_TYPE is numeric
    ''' and above zero can be marked.
    ''' </summary>
    Private Sub gridKamoku_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridKamoku.DoubleClick

        Dim dgv As DataGridView = CType(sender, DataGridView)
        Dim itmCol As DataGridViewRow = dgv.CurrentRow
        If itmCol Is Nothing Then Exit Sub

        gridKamoku.SuspendLayout()

        Try

            ' Mode 3 toggles only between IconNone and IconPrint. A row already in the Now, Miss
            ' or Ok state is left unchanged.
            If PrintSelect = 3 Then
                If IsNumeric(itmCol.Cells(enumGrid.COL_KAMOKU_TYPE).Value) Then
                    Dim iKamoku As Integer
                    iKamoku = CType(itmCol.Cells(enumGrid.COL_KAMOKU_TYPE).Value, Integer)

                    If iKamoku > 0 Then
                        ' The state cell is compared late-bound. An empty cell compares equal to
                        ' IconNone (0), so the first double-click on a fresh row marks it.
                        If itmCol.Cells(enumGrid.COL_IN_OUT).Value = enumPrintIcon.IconNone Then
                            itmCol.Cells(enumGrid.COL_IN_OUT).Value = enumPrintIcon.IconPrint
                            itmCol.Cells(enumGrid.COL_ICONS).Value = enumPrintIcon.IconPrint
                        Else
                            If itmCol.Cells(enumGrid.COL_IN_OUT).Value = enumPrintIcon.IconPrint Then
                                itmCol.Cells(enumGrid.COL_IN_OUT).Value = enumPrintIcon.IconNone
                                itmCol.Cells(enumGrid.COL_ICONS).Value = enumPrintIcon.IconNone
                            End If
                        End If
                    End If

                End If
            ElseIf PrintSelect = 4 Then
                ' Mode 4 clears every row's state before marking the current one. For example,
                ' with rows 2 and 5 marked, double-clicking row 7 leaves only row 7 marked. If row
                ' 7 is not eligible, none stay marked.
                For Each itmColAll As DataGridViewRow In gridKamoku.Rows
                    itmColAll.Cells(enumGrid.COL_IN_OUT).Value = enumPrintIcon.IconNone
                Next
                If IsNumeric(itmCol.Cells(enumGrid.COL_KAMOKU_TYPE).Value) Then
                    Dim iKamoku As Integer
                    iKamoku = CType(itmCol.Cells(enumGrid.COL_KAMOKU_TYPE).Value, Integer)

                    If iKamoku > 0 Then
                        itmCol.Cells(enumGrid.COL_IN_OUT).Value = enumPrintIcon.IconPrint
                        itmCol.Cells(enumGrid.COL_ICONS).Value = enumPrintIcon.IconPrint
                    End If
                End If
            End If

        Finally
            ' Refresh makes CellFormatting run again, so the icons follow the new states.
            gridKamoku.ResumeLayout()
            gridKamoku.Refresh()
        End Try

    End Sub

    ''' <summary>
    ''' Disposes the form as soon as it closes, so callers must not reuse this instance afterwards.
    ''' </summary>
    Private Sub frmIpt_MotochouKamoku_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

End Class
