Option Strict Off
Option Explicit On

Friend Enum ErrorFlag
	Ok = 0
	Err = 1
End Enum

''' <summary>
''' 次年度データ（TempMdbName = DB_NEXT_KAIKEI.MDB）の作成。
''' 自施設名登録の次年度データ作成（frmEnt_CoData.CreateNextYearData）と同じ手順：
''' 運用年度mdbのコンパクト(コピー)、決算処理中の解除、初期化、更新、再計算、一括未払のクリア。
''' </summary>
Friend Class frmSys_InitializNextDB

	Public Shared Function MakeTempDB() As ErrorFlag
		F_MakeTempDB()
		Return If(System.IO.File.Exists(TempMdbName), ErrorFlag.Ok, ErrorFlag.Err)
	End Function

	Public Shared Sub F_MakeTempDB()
		Dim kikanStartM As Integer = OperateYear
		Dim fmNext As New frmEnt_CoDataNext
		Try
			fmNext.TopMost = True
			fmNext.Show(MDIForm1.MdiChildForm)
			fmNext.lblNowCalcu.Text = "次年度データを準備しています..."
			fmNext.Refresh()

			Dim result As String = ZDBL.ClassMdbUtils.CompactDB(
				IO.Path.GetDirectoryName(Application.ExecutablePath), DB, TempMdbName, False)
			If result <> "" Then
				MessageBox.Show(result, "次年度データ作成", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return
			End If

			DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)
			Try
				DB.Execute("UPDATE M_施設経理区分 SET 決算処理中 = False")
				fmNext.ProgressBar2.Visible = True
				InitializNextDB(kikanStartM, fmNext.ProgressBar1, fmNext.ProgressBar2, fmNext.lblNowCalcu)
				fmNext.ProgressBar2.Visible = False
				Renewal(fmNext.ProgressBar1, BusinessType, mdbName, TempMdbName, fmNext.lblNowCalcu)
			Finally
				DB.Close()
			End Try

			DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)
			Try
				ReCalculation(fmNext.ProgressBar1, fmNext.lblNowCalcu)
				DB.Execute("DELETE FROM M_月次一括未払")
				DB.Execute("DELETE FROM M_月次一括未払入力明細")
			Finally
				DB.Close()
			End Try

			DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)
		Finally
			fmNext.Close()
		End Try
	End Sub

End Class
