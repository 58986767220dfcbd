' Declares part of a Windows Forms form class. The constructor runs the base Form setup and then
' InitializeComponent, Dispose releases the designer's component container, and the fields hold
' panels, labels, a month combo box and state shared with the rest of the class.
Imports VB = Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmMon_Check
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' DebuggerNonUserCode makes the debugger step over this constructor.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		' The base Form must be constructed before InitializeComponent runs.
		MyBase.New()
		InitializeComponent()
	End Sub

	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		' The Disposing check skips the container during finalization, when managed objects must
		' not be touched, and components is Nothing if no container was made.
		If Disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		' Runs in every case, so the form's own resources are freed even without a container.
		MyBase.Dispose(Disposing)
	End Sub

	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' WithEvents lets handlers bind to these controls through Handles clauses.
	''' </summary>
	Friend WithEvents Panel11 As System.Windows.Forms.Panel
	Friend WithEvents Panel4 As System.Windows.Forms.Panel
	Friend WithEvents Panel5 As System.Windows.Forms.Panel
	Friend WithEvents Panel12 As System.Windows.Forms.Panel
	Friend WithEvents PanelRightBS As System.Windows.Forms.Panel
	Friend WithEvents PanelBSSagaku As System.Windows.Forms.Panel
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
	Friend WithEvents Line2 As System.Windows.Forms.Label
	Friend WithEvents Line1 As System.Windows.Forms.Label

	''' <summary>
	''' Starts True when the form is created.
	''' </summary>
	Dim FormLoadNow As Boolean = True
	''' <summary>
	''' (引当計上)消費税対象 費目＆小項目コード取得用変数
	''' </summary>
	''' <remarks></remarks>
	Dim HikiateCode_1() As Integer
	''' <summary>
	''' (引当計上)消費税対象外 費目＆小項目コード取得用変数
	''' </summary>
	''' <remarks></remarks>
	Dim HikiateCode_2() As Integer
	''' <summary>
	''' (引当計上)消費税対象 取得フラグ
	''' </summary>
	''' <remarks></remarks>
	Dim GotHikiateCode_1 As Boolean
	''' <summary>
	''' (引当計上)消費税対象外 取得フラグ
	''' </summary>
	''' <remarks></remarks>
	Dim GotHikiateCode_2 As Boolean
	''' <summary>
	''' cmbMonthに使われているテキスト
	''' </summary>
	''' <remarks></remarks>
	Dim CmbMonthText As String = "　期　　首　"
	''' <summary>
	''' ListView
	''' </summary>
	''' <remarks></remarks>
	Dim ListStr As String = ""

End Class
