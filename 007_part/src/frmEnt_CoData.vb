Imports VB = Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmEnt_CoData
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで生成されたコード "

	''' <summary>
	''' MyBase.New must run first so the base Form exists before InitializeComponent adds controls
	''' to it. Every WithEvents field below stays Nothing until InitializeComponent has run, so none
	''' of them may be touched before this call.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is True only on an explicit Dispose call. On the finalizer path other managed
		' objects may already be gone, so the container is released only here.
		If Disposing Then
			' The container stays Nothing when the designer has no non-visual components to track,
			' so the check avoids a null call.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base call runs on both paths, so the window handle and child controls are released
		' either way.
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

    ''' <summary>
    ''' Kept as constants so every read and write of these settings uses the same section and key
    ''' names.
    ''' </summary>
    Const INI_SEC_FOLDER As String = "Folder"

    Const INI_KEY_AUTODEN As String = "AutoDen"

	Dim EditFlag As Boolean
	Dim InitControlData As String = ""
	Dim BeforeGetujiIkkatu As Integer = 0
End Class
