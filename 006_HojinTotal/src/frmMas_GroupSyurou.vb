' Declares the controls and private state of a Windows Forms form that holds two DataGridView
' controls, and releases the form's component container on disposal. The constructor calls
' InitializeComponent before anything else, and Dispose frees the container before handing off to
' the base form.
Imports SysKaiji
Imports System.Math


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmMas_GroupSyurou
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that any handler using a Handles clause is attached whenever a
    ''' control is assigned to the field.
    ''' </summary>
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents MIddlePanel As System.Windows.Forms.Panel
    Friend WithEvents EditGrid As System.Windows.Forms.DataGridView
    Friend WithEvents PanelTopButton As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelEdit As System.Windows.Forms.Panel
    Friend WithEvents PanelSyuukei As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents PanelBottomSplitter As System.Windows.Forms.Panel
    Friend WithEvents PanelButton As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents PanelSyukeiList As System.Windows.Forms.Panel
    Friend WithEvents GroupGrid As System.Windows.Forms.DataGridView
    Friend WithEvents PanelSyukeiTitle As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAllOpen As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextBoxSearch As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSearch As System.Windows.Forms.Button
    Friend WithEvents ButtonSyurouBunruiEdit As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label

    '(0)'コードタイプ
    Private EditCodeType As Integer
    Private StartDisplay As Boolean = False

    '(0)'内訳ありなしスイッチ
    Private Const ON_BREAKEDOWN As Integer = 1 '内訳あり
    ''' <summary>
    ''' The breakdown switch is stored as a plain Integer, 1 for with breakdown and 0 for without.
    ''' </summary>
    Private Const OFF_BREAKEDOWN As Integer = 0 '内訳なし

    '(0)'Flags to specify system type.
    Private Const KEY_SISETU As String = "SISETU_DATA"
    Private Const KEY_GROUP As String = "GROUP_DATA"
    Private Const KEY_ACCOUNT As String = "ACCOUNT_DATA"

    '(0)'Mode flags.
    Private Mode_State As Integer
    ''' <summary>
    ''' Mode_State has no initializer, so it starts at 0, which equals MODE_ADD_NEW until something
    ''' assigns it.
    ''' </summary>
    Private Const MODE_ADD_NEW As Integer = 0
    Private Const MODE_EDITION As Integer = 1
    Private Const MODE_VIEW As Integer = 2

    Private ProgramRanning As Boolean

    'Group grid.
    Private Const GROUP_COL_NO As Integer = 0
    Private Const GROUP_COL_NAME As Integer = 1
    ''' <summary>
    ''' The column count of 3 matches the three edit-grid indexes 0, 1 and 2 below.
    ''' </summary>
    Private Const EDIT_GRID_COLS As Integer = 3
    Private Const EDIT_COL_CODE As Integer = 0
    Private Const EDIT_COL_BREAKEDOWN As Integer = 1
    Private Const EDIT_COL_NAME As Integer = 2

    Private TPaperSize As Integer

    ''' <summary>
    ''' TPaperSize also starts at 0, which matches A4vert.
    ''' </summary>
    Private Const A4vert As Integer = 0
    Private Const A4hori As Integer = 1
    Private Const A3vert As Integer = 2
    ''' <summary>
    ''' This CheckBox is created by the field initializer, before the constructor body calls
    ''' InitializeComponent.
    ''' </summary>
    Dim CheckBreakedown As New CheckBox

    Private CountEditFlag As Boolean
    Public Const GRID_MAX_LINES As Integer = 256

    ''' <summary>
    ''' Point.Empty is (0, 0).
    ''' </summary>
    Private mouseDownPoint As Point = Point.Empty
    Dim Expand As Boolean = False
    Dim BeforeSearch As String = ""

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit dispose, and components may be
        ' Nothing, so it is checked first.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's Dispose runs in every case, including the finalizer path.
        MyBase.Dispose(Disposing)
    End Sub

End Class
