' The form enters or edits a group name in one of two tables: M_グループ with a paper size (FormMode
' 0) or M_グループ摘要 with the name only (FormMode 1). Load reads FormMode, EditMode and TargetCode, so
' SetFormMode has to run before the form is shown. In edit mode, Load fills the controls through
' DispText_0 or DispText_1, and Cancel reloads them through the same routines. comEnter checks the
' input, then either adds a row or updates the row matched by TargetCode, and closes the form.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports ADODB
Imports System.Text

Partial Friend Class frmEnt_GroupName1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In comEnter, 0 means M_グループ and any other value means M_グループ摘要. Load and Cancel act only on
    ''' 0 or 1.
    ''' </summary>
    Private FormMode As Short
    ''' <summary>
    ''' In comEnter, 0 adds a new row and any other value updates the matched row. Load fills the
    ''' controls only for 1 and disables Cancel for every other value.
    ''' </summary>
    Private EditMode As Short
    ''' <summary>
    ''' Key matched against Code in M_グループ or against グループID in M_グループ摘要. It stays 0 when
    ''' SetFormMode omits it.
    ''' </summary>
    Private TargetCode As Integer
    
    ''' <summary>
    ''' Discards unsaved edits by re-reading the stored row. In FormMode 1 only the name is reset.
    ''' </summary>
    Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click
        If FormMode = 0 Then
            Call DispText_0()
        ElseIf FormMode = 1 Then
            Call DispText_1()
        End If
    End Sub
    
    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()
        Me.Dispose()
    End Sub
    
    Private Sub comEnter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comEnter.Click
        Dim PaperKind As Short
        Dim rs As Recordset
        Dim SQL As StringBuilder

        If txtGroupName.Text = "" Then
            MsgBox("グループ名を入力してください。", MsgBoxStyle.Critical, Me.Text)
            txtGroupName.Focus()
            Exit Sub
        End If

        If cmbPaperSize.SelectedIndex < 0 Then
            MsgBox("用紙サイズを選択してください。", MsgBoxStyle.Critical, Me.Text)
            cmbPaperSize.Focus()
            Exit Sub
        End If

        ' Maps the combo position to the stored code: index 0 (A4横) gives 2 and index 1 (A3横)
        ' gives 3, the same pairs DispText_0 reads back.
        Select Case cmbPaperSize.SelectedIndex
            Case -1
                MsgBox("用紙サイズを選択してください。", MsgBoxStyle.Critical, Me.Text)
                cmbPaperSize.Focus()
                Exit Sub
            Case 0
                PaperKind = 2
            Case 1
                PaperKind = 3
        End Select

        If FormMode = 0 Then

            SQL = New StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_グループ")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  Code = " & TargetCode)

            rs = New ADODB.Recordset
            ' A keyset cursor with an optimistic lock makes the recordset updatable. When EditMode
            ' is not 0 and no row matched, assigning fields at EOF raises an ADO error, and
            ' Finally still closes the recordset.
            rs.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            With rs
                Try

                    If (EditMode = 0) Then

                        .AddNew()
                        ' The new key comes from GetMaxID on the Code column before the other
                        ' fields are set.
                        rs.Fields("Code").Value = GetMaxID("M_グループ", "Code")

                    End If

                    .Fields("用紙サイズ").Value = PaperKind
                    .Fields("グループ名").Value = txtGroupName.Text

                    .Update()

                Finally
                    .Close()
                End Try
            End With

        Else

            SQL = New StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_グループ摘要")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  グループID = " & TargetCode)

            rs = New ADODB.Recordset
            rs.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            With rs
                Try

                    If (EditMode = 0) Then

                        .AddNew()
                        ' Both key columns of a new row come from GetMaxID, so TargetCode plays no
                        ' part when adding.
                        rs.Fields("Code").Value = GetMaxID("M_グループ摘要", "Code")
                        rs.Fields("グループID").Value = GetMaxID("M_グループ摘要", "グループID")

                    End If

                    .Fields("グループ名").Value = txtGroupName.Text

                    .Update()

                Finally
                    .Close()
                End Try
            End With

        End If

        ' Reached only after a successful Update. Each validation failure exits earlier and leaves
        ' the form open.
        Me.Close()
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Com_FormMode is an Object and is converted to Short on assignment.
    ''' </summary>
    Public Sub SetFormMode(ByRef Com_FormMode As Object, ByRef Com_EditMode As Short, Optional ByRef Com_TargetCode As Integer = 0)

        FormMode = Com_FormMode
        EditMode = Com_EditMode
        TargetCode = Com_TargetCode

    End Sub
    
    Private Sub frmEnt_GroupName1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Text = Me.Text & " - " & GetKeiriName()

        txtGroupName.Text = ""

        ' The items must exist before DispText_0 runs, because it sets SelectedIndex. Their order
        ' matches the 2/3 mapping in comEnter.
        With cmbPaperSize
            .Items.Add("A4横")
            .Items.Add("A3横")
            .SelectedIndex = 0
        End With

        If EditMode = 1 Then

            If FormMode = 0 Then

                Call DispText_0()

            ElseIf FormMode = 1 Then

                Call DispText_1()

                ' Paper size is never written to M_グループ摘要, so the combo is locked in this mode.
                cmbPaperSize.Enabled = False

            End If
        Else
            ' A new record has no stored values for Cancel to revert to.
            comCancel.Enabled = False
        End If

        If FormMode = 1 Then

            Frame2.Visible = False

            ' Each button is placed 105 twips below Frame1's bottom edge. The value is converted
            ' to twips, offset, and converted back to pixels.
            comCancel.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Frame1.Top) + VB6.PixelsToTwipsY(Frame1.Height) + 105)
            comEnter.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Frame1.Top) + VB6.PixelsToTwipsY(Frame1.Height) + 105)
            comClose.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Frame1.Top) + VB6.PixelsToTwipsY(Frame1.Height) + 105)

            ' Shrinks the form to 2200 twips so that the hidden Frame2 leaves no empty space.
            Me.Height = VB6.TwipsToPixelsY(2200)

        End If

        TargetForm = Me
        TargetForm = Nothing

    End Sub
    
    ''' <summary>
    ''' Loads the M_グループ row for TargetCode into the controls. If no row exists, the name stays
    ''' blank and the combo keeps its current selection.
    ''' </summary>
    Private Sub DispText_0()

        Dim rs As Recordset
        Dim SQL As StringBuilder
        Dim PaperSize As Short
        Dim KeiriKubun As String
        Dim Count As Short

        KeiriKubun = ""

        txtGroupName.Text = ""

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_グループ")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Code = " & TargetCode)

        rs = New ADODB.Recordset
        rs.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        With rs
            Try

                If Not .EOF Then

                    txtGroupName.Text = IIf(IsDBNull(.Fields("グループ名").Value), "", .Fields("グループ名").Value)

                    ' A NULL becomes -1. Any value other than 2 or 3 clears the selection, so
                    ' comEnter will then ask for a paper size.
                    PaperSize = IIf(IsDBNull(.Fields("用紙サイズ").Value), -1, .Fields("用紙サイズ").Value)
                    Select Case PaperSize
                        Case 2
                            cmbPaperSize.SelectedIndex = 0
                        Case 3
                            cmbPaperSize.SelectedIndex = 1
                        Case Else
                            cmbPaperSize.SelectedIndex = -1
                    End Select

                    KeiriKubun = IIf(IsDBNull(.Fields("経理区分").Value), "", .Fields("経理区分").Value)

                End If

            Finally
                .Close()
            End Try
        End With

        ' KeiriKubun stays "" when no row was found, so the count check still runs.
        Count = StrCount(KeiriKubun, ",") + 1

        ' When Count exceeds 6, the paper size is forced to index 1 (A3横) and the combo and Frame2
        ' are disabled. This overrides the value just read from the row.
        If Count > 6 Then

            cmbPaperSize.SelectedIndex = 1
            cmbPaperSize.Enabled = False
            Frame2.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Loads only the name from the first M_グループ摘要 row whose グループID equals TargetCode.
    ''' </summary>
    Private Sub DispText_1()
        
        Dim rs As Recordset
        Dim SQL As StringBuilder

        txtGroupName.Text = ""

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_グループ摘要")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  グループID = " & TargetCode)

        rs = New ADODB.Recordset
        rs.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        With rs
            Try

                If Not .EOF Then

                    txtGroupName.Text = IIf(IsDBNull(.Fields("グループ名").Value), "", .Fields("グループ名").Value)

                End If

            Finally
                .Close()
            End Try
        End With
        
    End Sub
    
    Private Sub txtGroupName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtGroupName.Enter
        With txtGroupName
            ' Selecting all the text on entry lets typing replace the old name.
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With
    End Sub

    ''' <summary>
    ''' テキストボックスのキー押下処理
    ''' </summary>
    ''' <param name="eventSender">イベント発生元オブジェクト</param>
    ''' <param name="eventArgs">イベント引数</param>
    ''' <remarks>リターンキー押下時にTabキーを押下する処理を追加</remarks>
    Private Sub txtGroupName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtGroupName.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Turns Enter into a Tab keystroke so focus moves to the next control.
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)

        ' Setting KeyAscii to 0 marks the key handled, so the Enter character never reaches the
        ' text box.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' コンボボックスのキー押下処理
    ''' </summary>
    ''' <param name="eventSender">イベント発生元オブジェクト</param>
    ''' <param name="eventArgs">イベント引数</param>
    Private Sub cmbPaperSize_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbPaperSize.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' The same Enter-to-Tab handling as the text box, applied to the paper-size combo.
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

End Class
