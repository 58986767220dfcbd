' Supports the voucher entry form with its row layout types, an account-pair check against the
' account master, enabling of the entry controls, and the painting of grid borders. CheckCS reads
' M_科目 through the shared DB connection for the current BusinessType. It reports whether two
' account codes agree on belonging to the set of used accounts with a positive 収支集計先コード. The paint
' handlers share LineColor and the MeisaiLinePoints segments, and ResizeEnd forces them to rerun
' so borders follow the panel sizes. SetDisplayMode and the ResizeEnd handler both walk
' DenpyoMeisai, the array of per-row control groups, while txtNumber_Leave holds focus on an
' edited voucher number while DenpyoNoEnter is set.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Friend Class frmIpt_Denpyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One line segment in the coordinates of the panel it is drawn on; the detail-row paint
    ''' handlers draw every entry of MeisaiLinePoints from these endpoints.
    ''' </summary>
    Private Structure stMeisaiLine
        Public X1 As Integer
        Public Y1 As Integer
        Public X2 As Integer
        Public Y2 As Integer
        Public Sub New(ByVal _x1 As Integer, ByVal _y1 As Integer, ByVal _x2 As Integer, ByVal _y2 As Integer)
            X1 = _x1
            Y1 = _y1
            X2 = _x2
            Y2 = _y2
        End Sub
    End Structure
	Private Structure stDiff
		Dim Taisyaku As Decimal
		Dim CS As Decimal
	End Structure
	''' <summary>
	''' Holds the controls of one detail row: its panel, a number label, and two matching sets (A
	''' and B) of fixed code label, account code box, account name label, tax type box and combo,
	''' tariff box and amount box, plus one textOutLine box. DenpyoMeisai is an array of these.
	''' </summary>
	Private Structure stDenpyouMeisai
        Dim panelMeisai As Panel
        Dim labelNumber As Label
        Dim labelKoteiCodeA As Label
        Dim textKanjyoCodeA As TextBox
        Dim labelKanjyoNameA As Label
        Dim textTaxTypeA As TextBox
        Dim comboTaxTypeA As ComboBox
        Dim textTariffA As TextBox
        Dim textMoneyA As TextBox
        Dim labelKoteiCodeB As Label
        Dim textKanjyoCodeB As TextBox
        Dim labelKanjyoNameB As Label
        Dim textTaxTypeB As TextBox
        Dim comboTaxTypeB As ComboBox
        Dim textTariffB As TextBox
        Dim textMoneyB As TextBox
        Dim textOutLine As TextBox
    End Structure

    ''' <summary>
    ''' Returns True when the two account codes agree on membership in the qualifying set (same
    ''' BusinessType, 使用 = True, 収支集計先コード &gt; 0), with a special case for SIHARAI_SIKIN. If either
    ''' code is SIHARAI_SIKIN, only the other code is looked up and must be in the set. Otherwise
    ''' both are searched: the result is True if both are found or both are missing, and False if
    ''' exactly one is found. Neither argument is changed despite ByRef.
    ''' </summary>
    Private Function CheckCS(ByRef KamokuCode_L As Integer, ByRef KamokuCode_R As Integer) As Boolean
        Dim rs As Recordset
        Dim Hantei As Boolean
        Dim wY As Integer
        Dim CSFlag As Boolean
        Dim sql As System.Text.StringBuilder
        Dim where As String

        CSFlag = False
        CheckCS = False
        ' SIHARAI_SIKIN on either side switches to checking only the opposite side; when both
        ' sides are SIHARAI_SIKIN, wY ends up as SIHARAI_SIKIN itself.
        If KamokuCode_L = ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN Or KamokuCode_R = ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN Then
            If KamokuCode_L = ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN Then
                wY = KamokuCode_R
            End If
            If KamokuCode_R = ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN Then
                wY = KamokuCode_L
            End If

            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  固定コード,")
            sql.AppendLine("  科目コード,")
            sql.AppendLine("  科目名,")
            sql.AppendLine("  印刷科目名")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_科目")
            sql.AppendLine("WHERE")
            sql.AppendLine("  事業区分 = " & BusinessType.ToString)
            ' wY is the code of the side that is not SIHARAI_SIKIN, so a row here means that
            ' account is in the set.
            sql.AppendLine("  AND 固定コード = " & wY.ToString)
            sql.AppendLine("  AND M_科目.使用 = True")
            sql.AppendLine("  AND M_科目.収支集計先コード > 0")

            rs = New Recordset
            rs.CursorLocation = CursorLocationEnum.adUseClient
            rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            Try
                ' Any returned row is enough; the selected columns are never read.
                If rs.EOF = False Then
                    Hantei = True
                End If
            Finally
                rs.Close()
            End Try
        Else
            ' Loads the whole qualifying set once and searches it twice in memory rather than
            ' querying once per code.
            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  固定コード,")
            sql.AppendLine("  科目コード,")
            sql.AppendLine("  科目名,")
            sql.AppendLine("  印刷科目名")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_科目")
            sql.AppendLine("WHERE")
            sql.AppendLine("  事業区分 = " & BusinessType.ToString)
            sql.AppendLine("  AND M_科目.使用 = True")
            sql.AppendLine("  AND M_科目.収支集計先コード > 0")

            rs = New Recordset
            rs.CursorLocation = CursorLocationEnum.adUseClient
            rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            ' The ADO Optimize property builds a client-side index on 固定コード to speed the
            ' Find-based searches below; it relies on the adUseClient cursor set just above.
            rs.Fields("固定コード").Properties("Optimize").Value = True
            Try
                where = "固定コード = " & CStr(KamokuCode_L)
                ' After each search the code treats EOF as not found. The second search reuses the
                ' same recordset, so the first result is kept in CSFlag before it is overwritten.
                ADOFindFirst(rs, where)
                If Not rs.EOF Then
                    CSFlag = True
                End If
                where = "固定コード = " & CStr(KamokuCode_R)
                ADOFindFirst(rs, where)
                ' Example: L = 10 is found (CSFlag True) and R = 20 is not, so the Else branch
                ' sees CSFlag True and Hantei stays False. If neither is found, Hantei becomes
                ' True.
                If rs.EOF = False Then
                    If CSFlag Then
                        Hantei = True
                    End If
                Else
                    If CSFlag = False Then
                        Hantei = True
                    End If
                End If
            Finally
                rs.Close()
            End Try
        End If
        ' Hantei starts as False by default, so any path that does not set it returns False.
        Return Hantei

    End Function
    ''' <summary>
    ''' Enables or disables the header fields, the four total labels and every control of the first
    ''' six detail rows together, with True enabling them; the row panels themselves are left as
    ''' they are. Layout of framDenpyou is suspended for the batch and resumed in Finally, so an
    ''' exception midway cannot leave it suspended.
    ''' </summary>
    Private Sub SetDisplayMode(ByRef Flag As Boolean)
        Dim cnt As Integer

        framDenpyou.SuspendLayout()
        Try
            txtNumber.Enabled = Flag
            txtYear.Enabled = Flag
            txtMonth.Enabled = Flag
            txtDay.Enabled = Flag
            cmbKeiriType.Enabled = Flag
            lblTotalA.Enabled = Flag
            lblTotalB.Enabled = Flag
            lblTotalC.Enabled = Flag
            lblTotalD.Enabled = Flag

            ' DenpyoMeisai must already hold at least six rows with all their controls created
            ' before this runs.
            For cnt = 0 To 5
                DenpyoMeisai(cnt).labelNumber.Enabled = Flag
                DenpyoMeisai(cnt).labelKoteiCodeA.Enabled = Flag
                DenpyoMeisai(cnt).textKanjyoCodeA.Enabled = Flag
                DenpyoMeisai(cnt).labelKanjyoNameA.Enabled = Flag
                DenpyoMeisai(cnt).comboTaxTypeA.Enabled = Flag
                DenpyoMeisai(cnt).textTaxTypeA.Enabled = Flag
                DenpyoMeisai(cnt).textTariffA.Enabled = Flag
                DenpyoMeisai(cnt).textMoneyA.Enabled = Flag
                DenpyoMeisai(cnt).labelKoteiCodeB.Enabled = Flag
                DenpyoMeisai(cnt).textKanjyoCodeB.Enabled = Flag
                DenpyoMeisai(cnt).labelKanjyoNameB.Enabled = Flag
                DenpyoMeisai(cnt).comboTaxTypeB.Enabled = Flag
                DenpyoMeisai(cnt).textTaxTypeB.Enabled = Flag
                DenpyoMeisai(cnt).textTariffB.Enabled = Flag
                DenpyoMeisai(cnt).textMoneyB.Enabled = Flag
                DenpyoMeisai(cnt).textOutLine.Enabled = Flag
            Next
        Finally
            framDenpyou.ResumeLayout()
        End Try
    End Sub
    Private Sub comCancel_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles comCancel.MouseClick
    End Sub
    ''' <summary>
    ''' ClearlblNumber is called before the form closes. txtNumber_Leave lets focus reach this
    ''' button without its confirmation prompt, so closing works even with an unconfirmed number.
    ''' </summary>
    Private Sub comClose_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles comClose.MouseClick
        Call ClearlblNumber()
        Close()
    End Sub
    Private Sub framDenpyou_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles framDenpyou.Paint
    End Sub
    Private Sub frmIpt_Denpyo_ResizeEnd(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.ResizeEnd
        Dim i As Integer


        ' Skipped while the form loads or scrolls. Otherwise each panel is repainted at once so
        ' the borders, which are drawn from the panel size, match the new size.
        If FormLoadNow = False And NowScrolling = False Then

            ' Refresh invalidates and repaints at once, so each Paint handler runs here against
            ' the new panel size.
            PanelLine1.SuspendLayout()
            PanelLine1.Refresh()
            PanelLine1.ResumeLayout()

            PanelLine2.SuspendLayout()
            PanelLine2.Refresh()
            PanelLine2.ResumeLayout()

            ' Every entry of DenpyoMeisai is refreshed, whatever the array's length.
            For i = 0 To DenpyoMeisai.Length - 1
                DenpyoMeisai(i).panelMeisai.SuspendLayout()
                DenpyoMeisai(i).panelMeisai.Refresh()
                DenpyoMeisai(i).panelMeisai.ResumeLayout()
            Next

        End If
    End Sub
    ''' <summary>
    ''' Draws the top, left and right edges of PanelLine1 and leaves the bottom open. The sender is
    ''' taken as a Panel, which Option Strict Off allows without a cast. The pen is disposed in
    ''' Finally on every path.
    ''' </summary>
    Private Sub PanelLine1_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles PanelLine1.Paint
        Dim LeftPanel As Panel
        Dim pen1 As Pen

        LeftPanel = eventSender
        pen1 = New Pen(LineColor, 1)
        Try
            eventArgs.Graphics.DrawLine(pen1, 0, 0, LeftPanel.Size.Width, 0)
            eventArgs.Graphics.DrawLine(pen1, 0, 0, 0, LeftPanel.Size.Height)
            eventArgs.Graphics.DrawLine(pen1, LeftPanel.Size.Width - 1, 0, LeftPanel.Size.Width - 1, LeftPanel.Size.Height)
        Finally
            pen1.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Draws the top, left and bottom edges; no right edge is drawn.
    ''' </summary>
    Private Sub PanelLine2_1_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles PanelLine2_1.Paint
        Dim LeftPanel As Panel
        Dim pen1 As Pen

        LeftPanel = eventSender
        pen1 = New Pen(LineColor, 1)
        Try
            eventArgs.Graphics.DrawLine(pen1, 0, 0, LeftPanel.Size.Width, 0)
            eventArgs.Graphics.DrawLine(pen1, 0, 0, 0, LeftPanel.Size.Height)
            eventArgs.Graphics.DrawLine(pen1, 0, LeftPanel.Size.Height - 1, LeftPanel.Size.Width, LeftPanel.Size.Height - 1)
        Finally
            pen1.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Draws the top and left edges only.
    ''' </summary>
    Private Sub PanelLine2_2_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles PanelLine2_2.Paint
        Dim LeftPanel As Panel
        Dim pen1 As Pen

        LeftPanel = eventSender
        pen1 = New Pen(LineColor, 1)
        Try
            eventArgs.Graphics.DrawLine(pen1, 0, 0, LeftPanel.Size.Width, 0)
            eventArgs.Graphics.DrawLine(pen1, 0, 0, 0, LeftPanel.Size.Height)
        Finally
            pen1.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Draws the same three edges as PanelLine2_1: top, left and bottom.
    ''' </summary>
    Private Sub PanelLine2_3_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles PanelLine2_3.Paint
        Dim LeftPanel As Panel
        Dim pen1 As Pen

        LeftPanel = eventSender
        pen1 = New Pen(LineColor, 1)
        Try
            eventArgs.Graphics.DrawLine(pen1, 0, 0, LeftPanel.Size.Width, 0)
            eventArgs.Graphics.DrawLine(pen1, 0, 0, 0, LeftPanel.Size.Height)
            eventArgs.Graphics.DrawLine(pen1, 0, LeftPanel.Size.Height - 1, LeftPanel.Size.Width, LeftPanel.Size.Height - 1)
        Finally
            pen1.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Draws all four edges, with the right and bottom lines pulled in to Width - 1 and Height - 1
    ''' so they stay visible.
    ''' </summary>
    Private Sub PanelLine2_4_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles PanelLine2_4.Paint
        Dim LeftPanel As Panel
        Dim pen1 As Pen

        LeftPanel = eventSender
        pen1 = New Pen(LineColor, 1)
        Try
            eventArgs.Graphics.DrawLine(pen1, 0, 0, LeftPanel.Size.Width, 0)
            eventArgs.Graphics.DrawLine(pen1, 0, 0, 0, LeftPanel.Size.Height)
            eventArgs.Graphics.DrawLine(pen1, LeftPanel.Size.Width - 1, 0, LeftPanel.Size.Width - 1, LeftPanel.Size.Height)
            eventArgs.Graphics.DrawLine(pen1, 0, LeftPanel.Size.Height - 1, LeftPanel.Size.Width, LeftPanel.Size.Height - 1)
        Finally
            pen1.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Draws the top, left and right edges of the first detail row, then every segment in
    ''' MeisaiLinePoints. The segments are the same for each row panel and are relative to that
    ''' panel's origin, so each row gets identical inner lines.
    ''' </summary>
    Private Sub panelMeisaiLine_0_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles panelMeisaiLine_0.Paint
        Dim MeisaiPanel As Panel
        Dim pen1 As Pen
        Dim Line As stMeisaiLine

        MeisaiPanel = eventSender
        pen1 = New Pen(LineColor, 1)
        Try
            eventArgs.Graphics.DrawLine(pen1, 0, 0, MeisaiPanel.Size.Width, 0)
            eventArgs.Graphics.DrawLine(pen1, 0, 0, 0, MeisaiPanel.Size.Height)
            ' Width - 1 is the last pixel column that can be seen; a line at Width falls outside
            ' the panel. For example, with a width of 200 the line is drawn at x = 199.
            eventArgs.Graphics.DrawLine(pen1, MeisaiPanel.Size.Width - 1, 0, MeisaiPanel.Size.Width - 1, MeisaiPanel.Size.Height)
            For Each Line In MeisaiLinePoints
                eventArgs.Graphics.DrawLine(pen1, Line.X1, Line.Y1, Line.X2, Line.Y2)
            Next

        Finally
            pen1.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Draws the same as panelMeisaiLine_0_Paint for this row: top, left and right edges plus the
    ''' MeisaiLinePoints segments, with no bottom edge.
    ''' </summary>
    Private Sub panelMeisaiLine_1_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles panelMeisaiLine_1.Paint
        Dim MeisaiPanel As Panel
        Dim pen1 As Pen
        Dim Line As stMeisaiLine

        MeisaiPanel = eventSender
        pen1 = New Pen(LineColor, 1)
        Try
            eventArgs.Graphics.DrawLine(pen1, 0, 0, MeisaiPanel.Size.Width, 0)
            eventArgs.Graphics.DrawLine(pen1, 0, 0, 0, MeisaiPanel.Size.Height)
            eventArgs.Graphics.DrawLine(pen1, MeisaiPanel.Size.Width - 1, 0, MeisaiPanel.Size.Width - 1, MeisaiPanel.Size.Height)
            For Each Line In MeisaiLinePoints
                eventArgs.Graphics.DrawLine(pen1, Line.X1, Line.Y1, Line.X2, Line.Y2)
            Next

        Finally
            pen1.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Draws the same edges and segments as the rows above, with no bottom edge.
    ''' </summary>
    Private Sub panelMeisaiLine_2_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles panelMeisaiLine_2.Paint
        Dim MeisaiPanel As Panel
        Dim pen1 As Pen
        Dim Line As stMeisaiLine

        MeisaiPanel = eventSender
        pen1 = New Pen(LineColor, 1)
        Try
            eventArgs.Graphics.DrawLine(pen1, 0, 0, MeisaiPanel.Size.Width, 0)
            eventArgs.Graphics.DrawLine(pen1, 0, 0, 0, MeisaiPanel.Size.Height)
            eventArgs.Graphics.DrawLine(pen1, MeisaiPanel.Size.Width - 1, 0, MeisaiPanel.Size.Width - 1, MeisaiPanel.Size.Height)
            For Each Line In MeisaiLinePoints
                eventArgs.Graphics.DrawLine(pen1, Line.X1, Line.Y1, Line.X2, Line.Y2)
            Next

        Finally
            pen1.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Draws the same edges and segments as the rows above, with no bottom edge.
    ''' </summary>
    Private Sub panelMeisaiLine_3_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles panelMeisaiLine_3.Paint
        Dim MeisaiPanel As Panel
        Dim pen1 As Pen
        Dim Line As stMeisaiLine
        MeisaiPanel = eventSender
        pen1 = New Pen(LineColor, 1)
        Try

            eventArgs.Graphics.DrawLine(pen1, 0, 0, MeisaiPanel.Size.Width, 0)
            eventArgs.Graphics.DrawLine(pen1, 0, 0, 0, MeisaiPanel.Size.Height)
            eventArgs.Graphics.DrawLine(pen1, MeisaiPanel.Size.Width - 1, 0, MeisaiPanel.Size.Width - 1, MeisaiPanel.Size.Height)
            For Each Line In MeisaiLinePoints
                eventArgs.Graphics.DrawLine(pen1, Line.X1, Line.Y1, Line.X2, Line.Y2)
            Next

        Finally
            pen1.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Draws the same edges and segments as the rows above, with no bottom edge.
    ''' </summary>
    Private Sub panelMeisaiLine_4_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles panelMeisaiLine_4.Paint
        Dim MeisaiPanel As Panel
        Dim pen1 As Pen
        Dim Line As stMeisaiLine

        MeisaiPanel = eventSender
        pen1 = New Pen(LineColor, 1)
        Try

            eventArgs.Graphics.DrawLine(pen1, 0, 0, MeisaiPanel.Size.Width, 0)
            eventArgs.Graphics.DrawLine(pen1, 0, 0, 0, MeisaiPanel.Size.Height)
            eventArgs.Graphics.DrawLine(pen1, MeisaiPanel.Size.Width - 1, 0, MeisaiPanel.Size.Width - 1, MeisaiPanel.Size.Height)
            For Each Line In MeisaiLinePoints
                eventArgs.Graphics.DrawLine(pen1, Line.X1, Line.Y1, Line.X2, Line.Y2)
            Next

        Finally
            pen1.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' This is the last row. Besides the edges and segments the other rows draw, it adds a bottom
    ''' edge at Height - 1, which closes the grid below the six rows.
    ''' </summary>
    Private Sub panelMeisaiLine_5_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles panelMeisaiLine_5.Paint
        Dim MeisaiPanel As Panel
        Dim pen1 As Pen
        Dim Line As stMeisaiLine

        MeisaiPanel = eventSender
        pen1 = New Pen(LineColor, 1)
        Try

            eventArgs.Graphics.DrawLine(pen1, 0, 0, MeisaiPanel.Size.Width, 0)
            eventArgs.Graphics.DrawLine(pen1, 0, 0, 0, MeisaiPanel.Size.Height)
            eventArgs.Graphics.DrawLine(pen1, MeisaiPanel.Size.Width - 1, 0, MeisaiPanel.Size.Width - 1, MeisaiPanel.Size.Height)
            eventArgs.Graphics.DrawLine(pen1, 0, MeisaiPanel.Size.Height - 1, MeisaiPanel.Size.Width, MeisaiPanel.Size.Height - 1)
            For Each Line In MeisaiLinePoints
                eventArgs.Graphics.DrawLine(pen1, Line.X1, Line.Y1, Line.X2, Line.Y2)
            Next

        Finally
            pen1.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the user on txtNumber after the voucher number was edited but not confirmed with
    ''' Enter, while DenpyoNoEnter is True. Moving to comClose is exempt so the form can still be
    ''' closed. Focus is set before the message box so it returns to txtNumber once the box is
    ''' dismissed. The message says the number was changed and that Enter confirms it.
    ''' </summary>
    Private Sub txtNumber_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtNumber.Leave
        If txtNumber.Modified = True AndAlso DenpyoNoEnter = True AndAlso Me.ActiveControl IsNot comClose Then
            txtNumber.Focus()
            MessageBox.Show(Me, "伝票番号が変更されました。確定はエンターキーを入力してください。", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Returns without clearing DenpyoNoEnter, so the same check runs again on the next
            ' Leave.
            Return
        End If

        ' Any other exit from the box clears the flag, so later Leave events pass without
        ' prompting until it is set again.
        DenpyoNoEnter = False
    End Sub
End Class
