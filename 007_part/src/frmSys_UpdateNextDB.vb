' Confirms with the user, then rolls the accounting data over to the next year and refreshes the
' shared working year and month. On Yes, Renewal runs against the main and temporary databases.
' The shared DB connection is then pointed at the temporary database for ReCalculation, and
' pointed back at the main database. The newest unprocessed monthly-close row sets OperateYear and
' OperateMonth.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Text

Partial Friend Class frmSys_UpdateNextDB
    Inherits System.Windows.Forms.Form

    '/** <summary>
    '/// キャンセルボタンクリック時の処理
    '/// </summary>
    '/// <remarks></remarks>
    Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click

        Close()

    End Sub

    '/** <summary>
    '/// 実行ボタンクリック時の処理
    '/// </summary>
    '/// <remarks></remarks>
    Private Sub comExecute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comExecute.Click

        Dim result As Object
        Dim rs As ADODB.Recordset
        Dim sql As StringBuilder
        Dim e As Exception

        result = MsgBox("次年度期首残高，予算を更新しますか？", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, Nothing)

        ' Any answer other than Yes leaves the form open and changes nothing.
        If result = MsgBoxResult.Yes Then

            '画面を更新
            System.Windows.Forms.Application.DoEvents()

            '処理中の操作を禁止する
            Me.comExecute.Enabled = False
            ' Both buttons stay disabled until the form closes; they are re-enabled only on the
            ' Renewal failure path.
            Me.comCancel.Enabled = False

            Try
                Call ModuleNendoKousin.Renewal(ProgressBar1, BusinessType, mdbName, TempMdbName, lblMsg)
            Catch e
                ' After the error is shown, the buttons come back and Exit Sub skips the
                ' reconnection, recalculation and year lookup.
                MessageBox.Show(Me, "次年度データの更新処理に失敗しました。" & vbNewLine & e.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Me.comExecute.Enabled = True
                Me.comCancel.Enabled = True
                Exit Sub
            End Try

            'データベースをアクセスを一旦閉じます
            DB.Close()
            ' DB is shared state, so it must point at TempMdbName before ReCalculation runs.
            DB = New ADODB.Connection
            Call DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)

            ' Finally closes DB even if ReCalculation throws, but the exception still propagates,
            ' so the reopen on mdbName below is skipped.
            Try
                '科目マスタの再計算
                Call ReCalculation(ProgressBar1, lblMsg)
            Finally
                'データベースをアクセスを一旦閉じます
                DB.Close()
            End Try

            'データベースをアクセスを一旦開きます
            DB = New ADODB.Connection
            Call DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)

            '新しい会計年度を取得する
            sql = New StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  M_月次締.ID,")
            sql.AppendLine("  M_月次締.Year,")
            sql.AppendLine("  M_月次締.Month")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_月次締")
            sql.AppendLine("WHERE")
            ' BusinessType is concatenated straight into the SQL text.
            sql.AppendLine("  M_月次締.事業区分 = " & BusinessType)
            sql.AppendLine("  AND M_月次締.処理フラグ = False")
            sql.AppendLine("ORDER BY")
            ' Descending ID puts the latest open month first; with unprocessed IDs 12 and 13, row
            ' 13 is read.
            sql.AppendLine("  M_月次締.ID DESC")
            rs = New ADODB.Recordset
            rs.Open(sql.ToString, DB)
            Try
                ' With no matching row, OperateYear and OperateMonth keep their previous values.
                If Not rs.EOF Then
                    OperateYear = rs("Year").Value
                    OperateMonth = rs("Month").Value
                End If
            Finally
                rs.Close()
            End Try

            'メッセージを表示
            MessageBox.Show(Me, "次年度の更新は完了しました。", System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            '画面を閉じます
            Me.Close()

        End If

    End Sub

    '/** <summary>
    '/// Formロード時の処理
    '/// </summary>
    '/// <remarks></remarks>
    Private Sub frmSys_UpdateNextDB_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Clears the progress message before any run.
        lblMsg.Text = ""

        'ラベルに表示するメッセージ
        Label2.Text = String.Concat("この処理は「", GetKeiriName(), "」に対して行われます。")

        TargetForm = Me
        TargetForm = Nothing

    End Sub

End Class
