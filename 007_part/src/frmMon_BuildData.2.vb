Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmMon_BuildData
	Inherits System.Windows.Forms.Form
	
	Private Function GetLastMonth_Zenki(ByVal BusinessType As Integer, ByVal KoteiCode As Integer, ByRef Zandaka As System.Array) As Boolean
		GetLastMonth_Zenki = False
		
		Dim MyR As ADODB.Recordset
		Dim strSQL As New System.Text.StringBuilder
		strSQL.AppendLine("SELECT")
		strSQL.AppendLine("  IIf(IsNull([残高]), 0, [残高]) AS 式残高,")
		strSQL.AppendLine("  IIf(IsNull([月借方合計]), 0, [月借方合計]) AS 式借方計,")
		strSQL.AppendLine("  IIf(IsNull([月貸方合計]), 0, [月貸方合計]) AS 式貸方計,")
		' Current-month balance is the balance plus (debit − credit) × 処理区分. For example, 1000 +
		' (300 − 100) × 1 = 1200, while with 処理区分 −1 it is 800. Later columns reuse this alias, so
		' the alias must stay above them.
		strSQL.AppendLine("  [式残高] + [式借方計] * [処理区分] - [式貸方計] * [処理区分] AS 式当月残,")
		strSQL.AppendLine("  IIf(IsNull(H_残高.内部取引_91), 0, H_残高.内部取引_91) AS 式内部取引_91集計,")
		strSQL.AppendLine("  IIf(IsNull(H_残高.内部取引_97), 0, H_残高.内部取引_97) AS 式内部取引_97集計,")
		strSQL.AppendLine("  IIf(IsNull(H_残高.内部取引_98), 0, H_残高.内部取引_98) AS 式内部取引_98集計,")
		strSQL.AppendLine("  IIf(IsNull(H_残高.内部取引_99), 0, H_残高.内部取引_99) AS 式内部取引_99集計,")
		strSQL.AppendLine("  [式当月残] - ([式内部取引_91集計]) AS 式内部取引_91差額,")
		' These differences are cumulative. With 当月残 1200 and totals 99=200, 98=100, 97=50, the 97
		' difference is 850, the 98 difference is 900 and the 99 difference is 1000. The 91
		' difference stands apart and subtracts only its own total.
		strSQL.AppendLine("  [式当月残] - ([式内部取引_99集計] + [式内部取引_98集計] + [式内部取引_97集計]) AS 式内部取引_97差額,")
		strSQL.AppendLine("  [式当月残] - ([式内部取引_99集計] + [式内部取引_98集計]) AS 式内部取引_98差額,")
		strSQL.AppendLine("  [式当月残] - ([式内部取引_99集計]) AS 式内部取引_99差額")
		strSQL.AppendLine("FROM")
		strSQL.AppendLine("  M_科目")
		strSQL.AppendLine("  INNER JOIN H_残高 ON (M_科目.固定コード = H_残高.固定コード) AND (M_科目.事業区分 = H_残高.事業区分)")
		strSQL.AppendLine("WHERE")
		strSQL.AppendLine("  (M_科目.固定コード = " & KoteiCode.ToString & " AND M_科目.事業区分 = " & BusinessType.ToString & ")")
		' The null-to-zero expressions are repeated here instead of using the aliases. Rows where
		' every figure is zero or null are skipped.
		strSQL.AppendLine("  AND (IIf(IsNull([残高]), 0, [残高]) <> 0")
		strSQL.AppendLine("  OR IIf(IsNull([月借方合計]), 0, [月借方合計]) <> 0")
		strSQL.AppendLine("  OR IIf(IsNull([月貸方合計]), 0, [月貸方合計]) <> 0")
		strSQL.AppendLine("  OR IIf(IsNull(H_残高.内部取引_91), 0, H_残高.内部取引_91) <> 0")
		strSQL.AppendLine("  OR IIf(IsNull(H_残高.内部取引_97), 0, H_残高.内部取引_97)<> 0")
		strSQL.AppendLine("  OR IIf(IsNull(H_残高.内部取引_98), 0, H_残高.内部取引_98) <> 0")
		strSQL.AppendLine("  OR IIf(IsNull(H_残高.内部取引_99), 0, H_残高.内部取引_99) <> 0)")
		strSQL.AppendLine("ORDER BY")
		strSQL.AppendLine("  H_残高.Year DESC,")
		strSQL.AppendLine("  H_残高.Month DESC")
		
		MyR = New ADODB.Recordset
		MyR.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
		' Only the first row is read. That is the newest month with any non-zero figure, because
		' of the descending Year/Month order. Zandaka needs at least 12 slots, filled in SELECT
		' column order. When no row matches, the function returns False and Zandaka is left
		' untouched.
		If MyR.EOF = False Then
			Zandaka(0) = IIf(IsDBNull(MyR.Fields(0).Value), 0, MyR.Fields(0).Value)
			Zandaka(1) = IIf(IsDBNull(MyR.Fields(1).Value), 0, MyR.Fields(1).Value)
			Zandaka(2) = IIf(IsDBNull(MyR.Fields(2).Value), 0, MyR.Fields(2).Value)
			Zandaka(3) = IIf(IsDBNull(MyR.Fields(3).Value), 0, MyR.Fields(3).Value)
			Zandaka(4) = IIf(IsDBNull(MyR.Fields(4).Value), 0, MyR.Fields(4).Value)
			Zandaka(5) = IIf(IsDBNull(MyR.Fields(5).Value), 0, MyR.Fields(5).Value)
			Zandaka(6) = IIf(IsDBNull(MyR.Fields(6).Value), 0, MyR.Fields(6).Value)
			Zandaka(7) = IIf(IsDBNull(MyR.Fields(7).Value), 0, MyR.Fields(7).Value)
			Zandaka(8) = IIf(IsDBNull(MyR.Fields(8).Value), 0, MyR.Fields(8).Value)
			Zandaka(9) = IIf(IsDBNull(MyR.Fields(9).Value), 0, MyR.Fields(9).Value)
			Zandaka(10) = IIf(IsDBNull(MyR.Fields(10).Value), 0, MyR.Fields(10).Value)
			Zandaka(11) = IIf(IsDBNull(MyR.Fields(11).Value), 0, MyR.Fields(11).Value)
			
			GetLastMonth_Zenki = True
		End If
	End Function
	
	Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click
		''25.11.19  DoEvents文を発行して、イベントに処理を開放する      START
		CancelHandle = True
		' This only sets the flag. DoEvents lets pending window messages run before returning.
		System.Windows.Forms.Application.DoEvents()
		''25.11.19  DoEvents文を発行して、イベントに処理を開放する      END
	End Sub
	
	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		Me.Close()
	End Sub


    Private Sub frmMon_BuildData_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Text = Me.Text & " - 全区分"

        comCancel.Enabled = False
        Image1.Visible = False
        ProgressBar1.Value = ProgressBar1.Minimum

        ' Restores the saved export folder, or uses C:\ when nothing has been saved.
        txtCsvName.Text = VB.GetSetting(ExeName, "FILE", "CSV_NAME", "C:\")
    End Sub

	''' <summary>
	''' Takes the unprocessed month with the highest ID. If there is none, MyOperateYear and
	''' MyOperateMonth keep their earlier values, which are 0 on first use.
	''' </summary>
	Private Sub SetOperateDay(ByRef MyBusinessType As Short)
		Dim MyR As ADODB.Recordset
		Dim strSQL As New System.Text.StringBuilder
		strSQL.AppendLine("SELECT")
		strSQL.AppendLine("  M_月次締.ID,")
		strSQL.AppendLine("  M_月次締.Year,")
		strSQL.AppendLine("  M_月次締.Month")
		strSQL.AppendLine("FROM")
		strSQL.AppendLine("  M_月次締")
		strSQL.AppendLine("WHERE")
		strSQL.AppendLine("  M_月次締.事業区分 = " & MyBusinessType)
		strSQL.AppendLine("  AND M_月次締.処理フラグ = False")
		strSQL.AppendLine("ORDER BY")
		strSQL.AppendLine("  M_月次締.ID DESC")
		
		MyR = New ADODB.Recordset
		MyR.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
		Try 
			If MyR.EOF = False Then
				MyOperateYear = MyR.Fields("Year").Value
				MyOperateMonth = MyR.Fields("Month").Value
			End If
		Finally
			MyR.Close()
		End Try
	End Sub
	
	Private Sub frmMon_BuildData_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		
	End Sub
	
	Private Sub comReference_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comReference.Click
		Dim strCsvName1 As String
		
		' The dialog opens at the current folder. On cancel the text box is unchanged.
		FolderBrowserDialog1.SelectedPath = txtCsvName.Text
		If (FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
			strCsvName1 = FolderBrowserDialog1.SelectedPath
			txtCsvName.Text = strCsvName1
		End If
	End Sub
End Class
