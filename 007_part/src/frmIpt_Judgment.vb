' Holds the designer-generated half of a Windows Forms form: the controls it hosts, declared as
' WithEvents fields, and private state that the form's other partial code shares. The constructor
' must run InitializeComponent first, since every control field stays Nothing until then. Dispose
' frees the components container when disposing explicitly and always passes on to the base form's
' Dispose.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmIpt_Judgment
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Unlike the other controls, the year and month boxes are Public, but the Friend class still
    ''' limits access to code inside the same assembly.
    ''' </summary>
    Public WithEvents txtYear As System.Windows.Forms.TextBox
    Public WithEvents txtMonth As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Because each Label is declared WithEvents, a Handles clause in other partial code can bind
    ''' its events without calling AddHandler.
    ''' </summary>
    Friend WithEvents Line4 As System.Windows.Forms.Label
    Friend WithEvents Line3 As System.Windows.Forms.Label
    Friend WithEvents Line51 As System.Windows.Forms.Label
    Friend WithEvents Line52 As System.Windows.Forms.Label
    Friend WithEvents Line53 As System.Windows.Forms.Label
    Friend WithEvents Line26 As System.Windows.Forms.Label
    Friend WithEvents Line2 As System.Windows.Forms.Label
    Friend WithEvents Line1 As System.Windows.Forms.Label
    Friend WithEvents Line12 As System.Windows.Forms.Label
    Friend WithEvents Line5 As System.Windows.Forms.Label
    Friend WithEvents Line7 As System.Windows.Forms.Label
    Friend WithEvents Line20 As System.Windows.Forms.Label
    Friend WithEvents Line33 As System.Windows.Forms.Label
    Friend WithEvents Line37 As System.Windows.Forms.Label
    Friend WithEvents Line35 As System.Windows.Forms.Label
    Friend WithEvents Line13 As System.Windows.Forms.Label
    Friend WithEvents Line18 As System.Windows.Forms.Label
    Friend WithEvents Line32 As System.Windows.Forms.Label
    Friend WithEvents Line34 As System.Windows.Forms.Label
    Friend WithEvents Line36 As System.Windows.Forms.Label
    Friend WithEvents Line6 As System.Windows.Forms.Label
    Friend WithEvents Line8 As System.Windows.Forms.Label
    Friend WithEvents Line24 As System.Windows.Forms.Label
    Friend WithEvents Line22 As System.Windows.Forms.Label
    Friend WithEvents Line10 As System.Windows.Forms.Label
    Friend WithEvents Line28 As System.Windows.Forms.Label
    Friend WithEvents Line15 As System.Windows.Forms.Label
    Friend WithEvents Line9 As System.Windows.Forms.Label
    Friend WithEvents Line11 As System.Windows.Forms.Label
    Friend WithEvents Line21 As System.Windows.Forms.Label
    Friend WithEvents Line23 As System.Windows.Forms.Label
    Friend WithEvents Line16 As System.Windows.Forms.Label
    Friend WithEvents Line14 As System.Windows.Forms.Label
    Friend WithEvents Line27 As System.Windows.Forms.Label
    Friend WithEvents Line30 As System.Windows.Forms.Label
    Friend WithEvents Line17 As System.Windows.Forms.Label
    Friend WithEvents Line19 As System.Windows.Forms.Label
    Friend WithEvents Line31 As System.Windows.Forms.Label
    Friend WithEvents Line47 As System.Windows.Forms.Label
    Friend WithEvents Line41 As System.Windows.Forms.Label
    Friend WithEvents Line44 As System.Windows.Forms.Label
    Friend WithEvents Line38 As System.Windows.Forms.Label
    Friend WithEvents Line48 As System.Windows.Forms.Label
    Friend WithEvents Line42 As System.Windows.Forms.Label
    Friend WithEvents Line43 As System.Windows.Forms.Label
    Friend WithEvents Line45 As System.Windows.Forms.Label
    Friend WithEvents Line46 As System.Windows.Forms.Label
    Friend WithEvents Line39 As System.Windows.Forms.Label
    Friend WithEvents Line40 As System.Windows.Forms.Label
    Friend WithEvents Line49 As System.Windows.Forms.Label
    Friend WithEvents Line50 As System.Windows.Forms.Label
    ''' <summary>
    ''' Both date pickers are WithEvents too, so a value change can raise an event that a handler
    ''' catches.
    ''' </summary>
    Friend WithEvents DTPicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelUseAccount As System.Windows.Forms.Label

    ''' <summary>
    ''' Class-level state shared by this form's methods; Boolean fields start False and object
    ''' fields start Nothing until code assigns them.
    ''' </summary>
    Dim ND As TreeNode
    Dim NowFormLoad As Boolean

    ''' <summary>
    ''' Four column header fields plus one list item field, all Nothing until code assigns them.
    ''' </summary>
    Dim LV_0 As ColumnHeader
    Dim LV_1 As ColumnHeader
    Dim LV_2 As ColumnHeader
    Dim LV_3 As ColumnHeader
    Dim LI As ListViewItem

    ''' <summary>
    ''' A Short limits this index to the range -32768 to 32767.
    ''' </summary>
    Dim ND_Index As Short
    Dim JudgManage As Boolean 'true:管理 false:年次
    Dim JudgPrintOver As Boolean '決済書出力履歴済

    Dim NowMultiJudg As Boolean '同時主管者かどうか判別

    ''' <summary>
    ''' The explicit False only restates the Boolean default, so access starts off denied until code
    ''' sets this field.
    ''' </summary>
    Dim UseAccount As Boolean = False '利用権(Privilege)の有無

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' AndAlso short-circuits, so components.Dispose is skipped when no container exists. When
        ' Disposing is False, as on the finalizer path, managed components are left alone.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's Dispose runs on every path, whichever way the check above went.
        MyBase.Dispose(Disposing)
    End Sub

End Class
