' Declares the state of a Windows Forms window whose layout is built by the designer. The
' constructor calls InitializeComponent, and Dispose releases the designer's component container
' before handing off to the base form. Many text-column fields are held for data grids, along with
' a status panel, private flags and codes that the form's event code shares, and four Win32 input
' method calls. With Option Strict Off, implicit narrowing conversions and late binding are
' allowed in every part of this class.
Option Strict Off
Option Explicit On

Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmEnt_Bank
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで生成されたコード "
	''' <summary>
	''' MyBase.New must run first so the base Form exists; InitializeComponent then creates every
	''' control and column that the fields below refer to, so none of them can be used before it
	''' returns.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナーで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is True only when disposal comes from an explicit Dispose call, so managed
		' components are released then and not during finalization.
		If Disposing Then
			' The container stays Nothing when the designer added no components that need it, so
			' this check prevents a NullReferenceException.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base class is disposed on both paths, whatever the value of Disposing.
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets procedures in this class handle these columns' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column22 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Declared WithEvents like the grid columns, so its events can also be handled by Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents PanelStatus As System.Windows.Forms.Panel
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn23 As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region

    '編集モードフラグ
    Dim EditMode As Boolean

    '編集対象コード
    Dim TargetCode As Integer

    'Changed Flag
    Dim FormLoadNow As Boolean

    'BankReLoad
    Dim BankReLoad As Boolean

    ''' <summary>
    ''' Class-level Dim is Private, and unset Booleans start as False.
    ''' </summary>
    Dim EditOn As Boolean

    '未払金科目コード
    Public MibaraiCode As Integer

    'その他科目コード
    Public SonotaCode As Integer

    ''' <summary>
    ''' Starts as False until code sets it.
    ''' </summary>
    Dim DisplayFlag As Boolean

    ''' <summary>
    ''' Field initializers like this one run after MyBase.New and before InitializeComponent in the
    ''' constructor.
    ''' </summary>
    Dim Modified As Boolean = False
    ''' <summary>
    ''' Starts at -1 instead of the Integer default of 0, and the initializer runs before any
    ''' control exists.
    ''' </summary>
    Dim BeforeBankCode As Integer = -1

    ''' <summary>
    ''' Returns the input method context handle of a window, and each handle obtained must be given
    ''' back with ImmReleaseContext using the same window handle.
    ''' </summary>
    Private Declare Function ImmGetContext Lib "imm32.dll" (ByVal hwnd As IntPtr) As IntPtr
    Private Declare Function ImmReleaseContext Lib "imm32.dll" (ByVal hwnd As IntPtr, ByVal himc As IntPtr) As Integer
    ''' <summary>
    ''' A nonzero b opens the input method for the context and zero closes it.
    ''' </summary>
    Private Declare Function ImmSetOpenStatus Lib "imm32.dll" (ByVal himc As IntPtr, ByVal b As Integer) As Integer
    ''' <summary>
    ''' dw1 sets the conversion mode and dw2 sets the sentence mode of the context.
    ''' </summary>
    Private Declare Function ImmSetConversionStatus Lib "imm32.dll" (ByVal himc As IntPtr, ByVal dw1 As Integer, ByVal dw2 As Integer) As Integer

End Class
