' Shows a monthly check screen: on load it fills the month list, reads two sets of fixed codes
' from the S_科目登録 table, and then displays the figures through DispPrice. GetHikiateCode stores
' the code rows whose Code is 100 in HikiateCode_1 and those whose Code is 200 in HikiateCode_2.
' It raises GotHikiateCode_1 and GotHikiateCode_2 only when it reads a numeric code. The
' code-setting button opens frmMon_Check_1 modally and then repeats the read-and-display steps, so
' the screen reflects the table as it stands after the dialog closes. LabelInitialize puts every
' figure and check label back to "0" and default colours before DispList runs.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Partial Friend Class frmMon_Check
    Inherits System.Windows.Forms.Form

    Private WithEvents Label21 As System.Windows.Forms.Label
    Private WithEvents labelCF_0 As System.Windows.Forms.Label
    Private WithEvents Label20 As System.Windows.Forms.Label
    Private WithEvents Label11 As System.Windows.Forms.Label
    Private WithEvents labelCF_4 As System.Windows.Forms.Label
    Private WithEvents Label14 As System.Windows.Forms.Label
    Private WithEvents labelCF_3 As System.Windows.Forms.Label
    Private WithEvents Label23 As System.Windows.Forms.Label
    Private WithEvents labelPL_4 As System.Windows.Forms.Label
    Private WithEvents Label31 As System.Windows.Forms.Label
    Private WithEvents labelPL_3 As System.Windows.Forms.Label
    Private WithEvents Label30 As System.Windows.Forms.Label
    Private WithEvents labelBS_6 As System.Windows.Forms.Label
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents labelBS_5 As System.Windows.Forms.Label
    Private WithEvents LabelBS5 As System.Windows.Forms.Label
    Private WithEvents labelBS_4 As System.Windows.Forms.Label
    Private WithEvents labelBS_2 As System.Windows.Forms.Label

    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until frmMon_Check_1 closes, so the codes are re-read only after the
    ''' dialog has done its work, and DispPrice then uses the new lists.
    ''' </summary>
    Private Sub comHikiateSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comHikiateSet.Click
        frmMon_Check_1.ShowDialog(Me)
        frmMon_Check_1.Dispose()

        GetHikiateCode()
        DispPrice()
    End Sub

    Private Sub frmMon_Check_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' FormLoadNow stays True only while the month list is filled and its first entry selected,
        ' and it is cleared before the codes are read and the prices shown.
        FormLoadNow = True
        Me.Text = Me.Text & " - " & GetKeiriName()
        Me.lblBusinessName.Text = GetKeiriName()

        cmbMonth.TabStop = False
        cmbMonth.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDownList
        cmbMonth.DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
        SetCmbMonth(cmbMonth)

        ' With an empty month list the selection is left unset. Otherwise the drop-down is sized
        ' to show every month without scrolling.
        If cmbMonth.Items.Count > 0 Then
            cmbMonth.MaxDropDownItems = cmbMonth.Items.Count
            cmbMonth.SelectedIndex = 0
        End If
        FormLoadNow = False

        ' The code arrays and flags must be filled before DispPrice runs below.
        GetHikiateCode()

        ModuleZaimuShare.TargetForm = Me
        ModuleZaimuShare.TargetForm = Nothing

        DispPrice()
    End Sub

    ''' <summary>
    ''' Runs the same query twice, with Code 100 and then Code 200. Each Got flag is cleared first
    ''' and set only when at least one row exists and the first row's 固定コード is numeric.
    ''' </summary>
    Private Sub GetHikiateCode()

        Dim SQL As New System.Text.StringBuilder

        Dim I As Short
        Dim Rs As ADODB.Recordset

        GotHikiateCode_1 = False

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  S_科目登録")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Code = 100")

        Rs = New ADODB.Recordset
        With Rs
            .Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            Try
                If Not .EOF Then
                    ' MoveLast followed by MoveFirst makes the keyset cursor report a full
                    ' RecordCount before the array is sized.
                    .MoveLast()
                    .MoveFirst()
                    ' Because VB arrays start at 0, RecordCount + 1 gives two spare slots; for
                    ' example, 3 rows give indices 0 to 4. Preserve keeps any earlier values in
                    ' slots that the current rows do not overwrite.
                    ReDim Preserve HikiateCode_1(.RecordCount + 1)
                    ' Only the first row is tested as numeric, and every later row is copied
                    ' without that test.
                    If VB.IsNumeric(.Fields("固定コード").Value) = True Then
                        I = 0
                        Do
                            HikiateCode_1(I) = .Fields("固定コード").Value
                            .MoveNext()
                            I += 1
                        Loop Until .EOF
                        GotHikiateCode_1 = True
                    End If
                End If
            Finally
                ' Finally closes the recordset even when reading a field throws.
                .Close()
            End Try
        End With

        ' Repeats the previous block for Code 200 into the second array and flag.
        GotHikiateCode_2 = False

        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  S_科目登録")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Code = 200")

        Rs = New ADODB.Recordset
        With Rs
            .Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            Try
                If Not .EOF Then
                    .MoveLast()
                    .MoveFirst()
                    ReDim Preserve HikiateCode_2(.RecordCount + 1)
                    If VB.IsNumeric(.Fields("固定コード").Value) = True Then
                        I = 0
                        Do
                            HikiateCode_2(I) = .Fields("固定コード").Value
                            .MoveNext()
                            I += 1
                        Loop Until .EOF
                        GotHikiateCode_2 = True
                    End If
                End If
            Finally
                .Close()
            End Try
        End With

    End Sub

    ''' <summary>
    ''' Resets every summary and check label to "0". Of the labelCheck1 group, only labelCheck1_2
    ''' and labelCheck1_3 get their colours reset, as do all the labelCheck2 and labelCheck3 labels.
    ''' </summary>
    Private Sub LabelInitialize()

        labelBS_0.Text = "0"
        labelBS_1.Text = "0"
        labelBS_2.Text = "0"
        labelBS_3.Text = "0"
        labelBS_4.Text = "0"
        labelBS_5.Text = "0"
        labelBS_6.Text = "0"

        labelCF_0.Text = "0"
        labelCF_1.Text = "0"
        labelCF_2.Text = "0"
        labelCF_3.Text = "0"
        labelCF_4.Text = "0"
        labelCF_5.Text = "0"
        labelCF_6.Text = "0"
        labelCF_7.Text = "0"

        labelPL_0.Text = "0"
        labelPL_1.Text = "0"
        labelPL_2.Text = "0"
        labelPL_3.Text = "0"
        labelPL_4.Text = "0"
        labelPL_5.Text = "0"
        labelPL_6.Text = "0"
        labelPL_7.Text = "0"

        labelCheck3_0.Text = "0"
        ' The window background and text colours (the OLE system colours &H80000005 and &H80000012,
        ' which Mono's FromOle reads as black). Each check field starts in the default colours
        ' whatever it was showing before.
        labelCheck3_0.BackColor = System.Drawing.SystemColors.Window
        labelCheck3_0.ForeColor = System.Drawing.SystemColors.ControlText
        labelCheck3_1.Text = "0"
        labelCheck3_1.BackColor = System.Drawing.SystemColors.Window
        labelCheck3_1.ForeColor = System.Drawing.SystemColors.ControlText

        labelCheck1_0.Text = "0"
        labelCheck1_1.Text = "0"
        labelCheck1_2.Text = "0"
        labelCheck1_3.Text = "0"
        labelCheck1_4.Text = "0"
        labelCheck1_5.Text = "0"
        labelCheck1_6.Text = "0"
        labelCheck1_7.Text = "0"
        labelCheck1_2.BackColor = System.Drawing.SystemColors.Window
        labelCheck1_2.ForeColor = System.Drawing.SystemColors.ControlText
        labelCheck1_3.BackColor = System.Drawing.SystemColors.Window
        labelCheck1_3.ForeColor = System.Drawing.SystemColors.ControlText

        labelCheck2_0.Text = "0"
        labelCheck2_0.BackColor = System.Drawing.SystemColors.Window
        labelCheck2_0.ForeColor = System.Drawing.SystemColors.ControlText
        labelCheck2_1.Text = "0"
        labelCheck2_1.BackColor = System.Drawing.SystemColors.Window
        labelCheck2_1.ForeColor = System.Drawing.SystemColors.ControlText

        ' DispList runs after the reset, so nothing it writes is overwritten by the zeros above.
        Call DispList(9)

    End Sub

End Class
