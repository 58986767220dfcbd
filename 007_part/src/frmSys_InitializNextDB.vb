Option Strict Off
Option Explicit On

Friend Enum ErrorFlag
	Ok = 0
	Err = 1
End Enum

''' <summary>
''' 次年度データ（TempMdbName = DB_NEXT_KAIKEI.MDB）の作成：自施設名登録の次年度データ作成（frmEnt_CoData.CreateNextYearData）を呼ぶ。
''' </summary>
Friend Class frmSys_InitializNextDB

	Public Shared Function MakeTempDB() As ErrorFlag
		F_MakeTempDB()
		' Success rests only on TempMdbName existing after the call, so a file already there
		' beforehand also gives Ok even if CreateNextYearData wrote nothing new.
		Return If(System.IO.File.Exists(TempMdbName), ErrorFlag.Ok, ErrorFlag.Err)
	End Function

	Public Shared Sub F_MakeTempDB()
		Using f As New frmEnt_CoData
			f.CreateNextYearData()
		End Using
	End Sub

End Class
