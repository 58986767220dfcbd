' Saves the bulk monthly-update switch and records when the auto-journal data file was last taken
' in, with the last part reading that record back. PresetMenuKeiriKubun writes the switch to
' Zaimu.INI and then has each open frmSimpleMenu rebuild its list. SetAutoDenDate and
' GetAutoDenDate share the M_自動仕訳履歴 table, storing dates as yyyymmdd and times as hhmmss integers.
Imports VB = Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmEnt_CoData
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelAutoDenDate As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel6 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ButtonMonthUpdate As System.Windows.Forms.Button
#End Region

    Const INI_SEC_FOLDER As String = "Folder"

    Const INI_KEY_AUTODEN As String = "AutoDen"

	Dim EditFlag As Boolean
	Dim InitControlData As String = ""
	Dim BeforeGetujiIkkatu As Integer = 0

	'一括月次更新の切替（1:する 0:しない）を開いているメニューのサービス区分一覧に反映する
	Private Sub PresetMenuKeiriKubun(ByVal IkkatuMonthUpdate As Integer)
		Call PutiniFile("CoData", "IkkatuMonthUpdate", Data_Folder & "\Zaimu.INI", CStr(IkkatuMonthUpdate))
		' Only open frmSimpleMenu forms are refreshed; other open forms are skipped.
		For Each frm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
			If TypeOf frm Is frmSimpleMenu Then CType(frm, frmSimpleMenu).AddKeiriCmb()
		Next
	End Sub

	'自動仕訳データ（AutoDen.txt）の日時を M_自動仕訳履歴 に記録する
	Private Function SetAutoDenDate(ByVal FileDate As Date) As Boolean
		Dim rs As New ADODB.Recordset
		Try
			rs.Open("SELECT * FROM M_自動仕訳履歴", DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
			rs.AddNew()
			rs("ID").Value = GetMaxID("M_自動仕訳履歴", "ID")
			rs("ファイル日付").Value = FileDate.Year * 10000 + FileDate.Month * 100 + FileDate.Day
			' Packs the time as hhmmss, so 14:07:09 becomes 14*10000+7*100+9 = 140709.
			rs("ファイル時刻").Value = FileDate.Hour * 10000 + FileDate.Minute * 100 + FileDate.Second
			rs("更新日付").Value = Now.Year * 10000 + Now.Month * 100 + Now.Day
			rs("更新時刻").Value = Now.Hour * 10000 + Now.Minute * 100 + Now.Second
			rs.Update()
			rs.Close()
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	'最後に記録した自動仕訳データの日付(yyyymmdd)と時刻(hhmmss)を返す。記録があれば True
	Private Function GetAutoDenDate(ByRef yyyymmdd As Integer, ByRef hhmmss As Integer) As Boolean
		Dim rs As New ADODB.Recordset
		' The open sits outside the Try, so a failure here reaches the caller. Sorting by ID
		' descending makes the first row the one with the highest ID.
		rs.Open("SELECT ファイル日付, ファイル時刻 FROM M_自動仕訳履歴 ORDER BY ID DESC", DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
		Try
			' An empty table returns False and leaves both ByRef arguments unchanged.
			If rs.EOF Then Return False
			yyyymmdd = rs("ファイル日付").Value
			hhmmss = rs("ファイル時刻").Value
			Return True
		Finally
			' Finally closes the recordset on both the empty and the found paths.
			rs.Close()
		End Try
	End Function
End Class
