' Lets the user edit fourteen fixed codes kept in the table S_科目登録, one row per Code from 1 to 14,
' each shown in the txtKoteiCode text box at index Code - 1. On load the boxes are cleared and
' DispData fills them from the table. comEntly writes every box back, updating an existing row or
' inserting a new one, and then closes the form. Key handling limits entry to digits, backspace
' and period, and Enter moves focus onward.
Option Strict Off
Option Explicit On
Friend Class frmEnt_KamokuSet
	Inherits System.Windows.Forms.Form
    Private Enum enumKamokuCode
        JIGYO_MIBARAI = 90200
        SONOTA_MIBARAI = 90899
        YOBI = 980300
        ZENKI_SHIHARAI_SHIKIN = 980401
        ZENKI_KURIKOSHI_KATUDO = 980901
        KIHONKIN_TORIKUZUSHI = 850000
        KIHONKIN_KUMIIRE = 860000
        SONOTA_TUMITATE_TORIKUZUSHI = 870000
        SONOTA_TUMITATE_TUMITATE = 880000
        SONOTA_AZUKARI = 91970
        SONOTA_MISYU = 10402
    End Enum

    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()
    End Sub

    Private Sub comEntly_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comEntly.Click
        'データベース上でレコードが存在するか調べる
        Dim adoRs As ADODB.Recordset
        Dim strSQL As String
        Dim i As Integer

        strSQL = New System.Text.StringBuilder() _
        .AppendLine("SELECT") _
        .AppendLine("  *") _
        .AppendLine("FROM") _
        .AppendLine("  S_科目登録") _
        .AppendLine("ORDER BY") _
        .AppendLine("  Code") _
        .ToString()

        adoRs = New ADODB.Recordset
        adoRs.Open(strSQL, ModuleZaimu.DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Try
            ' Code i pairs with text box and label index i - 1, so Code 3 is saved from
            ' txtKoteiCode(2) and Label1(2).
            For i = 1 To 14
                Call ModuleADO.ADOFindFirst(adoRs, "Code = " & i.ToString)

                ' After the search, EOF is taken to mean that no row has this Code, which sends
                ' the loop to the insert branch.
                If adoRs.EOF = False Then
                    '情報を更新
                    adoRs.Fields("固定コード").Value = IIf(txtKoteiCode.Item(i - 1).Text = "", DBNull.Value, txtKoteiCode.Item(i - 1).Text)
                    adoRs.Update()
                Else
                    '新規追加
                    adoRs.AddNew()                                      '新規レコード
                    adoRs.Fields("ID").Value = GetMaxID("S_科目登録", "ID")   '番号
                    adoRs.Fields("Code").Value = i
                    adoRs.Fields("固定コード").Value = IIf(txtKoteiCode.Item(i - 1).Text = "", DBNull.Value, txtKoteiCode.Item(i - 1).Text)
                    ' Memo is written only when the row is created, so existing rows keep their
                    ' Memo.
                    adoRs.Fields("Memo").Value = Label1.Item(i - 1).Text
                    adoRs.Update()  '更新処理（必須）  
                End If

            Next i
        Finally
            ' The recordset is closed even if an update throws, but the form closes only when all
            ' fourteen rows have been written.
            adoRs.Close()
        End Try

        Me.Close()

    End Sub

    Private Sub frmEnt_KamokuSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        Me.Text = Me.Text & " - " & GetKeiriName()

        ' Boxes are cleared first so that any Code with no row in the table stays blank after
        ' DispData.
        For i = 0 To txtKoteiCode.Count - 1

            txtKoteiCode.Item(i).Text = ""

        Next

        Call DispData()

        TargetForm = Me

        TargetForm = Nothing
    End Sub

    '表示 -------------------------------------
    Private Sub DispData()

        Dim adoRs As ADODB.Recordset
        Dim strSQL As String

        Dim intKey As Integer

        strSQL = New System.Text.StringBuilder() _
        .AppendLine("SELECT") _
        .AppendLine("  *") _
        .AppendLine("FROM") _
        .AppendLine("  S_科目登録") _
        .AppendLine("ORDER BY") _
        .AppendLine("  Code") _
        .ToString()

        adoRs = New ADODB.Recordset
        adoRs.Open(strSQL, ModuleZaimu.DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If adoRs.EOF = False Then
                Do Until adoRs.EOF = True
                    intKey = adoRs.Fields("Code").Value

                    ' Codes outside 1 to 14 are skipped because they have no matching text box.
                    If intKey >= 1 And intKey <= 14 Then
                        txtKoteiCode.Item(intKey - 1).Text = IIf(IsDBNull(adoRs.Fields("固定コード").Value), "", adoRs.Fields("固定コード").Value)
                    End If

                    adoRs.MoveNext()
                Loop
            Else
                ' Reached only when the table has no rows at all.
                InitKamokuCode()
            End If
        Finally
            adoRs.Close()
        End Try

    End Sub

    Private Sub InitKamokuCode()

    End Sub

    Private Sub txtKoteiCode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtKoteiCode.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = txtKoteiCode.GetIndex(eventSender)
        ' Enter is turned into a Tab press and then zeroed, so the key only moves focus.
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        ' And binds tighter than Or. Codes 48 to 57 are the digits 0 to 9, 8 is backspace and 46
        ' is the period. A key such as "A" (65) fails every test and is zeroed.
        If KeyAscii > 47 And KeyAscii < 58 Or KeyAscii = 8 Or KeyAscii = 46 Then
        Else
            KeyAscii = 0
        End If
        ' A zeroed key becomes Chr(0) and is marked Handled, so the text box discards it.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub frmEnt_KamokuSet_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    End Sub

    Private Sub txtKoteiCode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKoteiCode.Enter
        Dim txt As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
        txt.SelectionLength = 0
        ' Entering a box puts the caret after the last character with nothing selected, so for
        ' "123" the caret sits at 3.
        txt.SelectionStart = txt.Text.Length
    End Sub

End Class
