' Declares part of a Windows Forms form class: a designer-style constructor and Dispose, the
' panels, label, buttons and grid columns it holds, and private fields for tax classification,
' edit state, flags and maximum IDs. The constructor builds the controls through
' InitializeComponent, and Dispose releases the components container before the base form.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmEnt_MibaraiYokin
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call, not from a finalizer, and it
        ' may be Nothing when no container-owned component exists.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both cases so the form's own handle and resources are still released.
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PanelClient As System.Windows.Forms.Panel
    Friend WithEvents PanelGrid As System.Windows.Forms.Panel
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblNowCalcu As System.Windows.Forms.Label
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ButtonMibaraiKamokuCode As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button

    '***********************************
    '*
    '*  定数宣言
    '*
    '***********************************

    '本体指定
    Private ZeiKubun As ModuleZeiKubun.enumZeiKubun
    Private IsInitialize As Boolean

    'グローバル変数
    Private EditNew As Object
    Private CT As System.Windows.Forms.Control
    Private Arr_BT() As Integer
    Private ParentType As Short

    '***All False
    Private DelFlag As Boolean
    Private KessanFlag As Boolean
    Private CopyFlag As Boolean
    Private NextFlag As Boolean '***次年度報告書印刷の場合、TRUE
    Private EndCheck As Boolean
    Private NextYear As Integer '***次年度の年
    '***編集用最大ID
    Private MaxID As Integer
    ''' <summary>
    ''' Like MaxID, these Integer fields start at 0 until assigned.
    ''' </summary>
    Private MaxID0 As Integer
    Private MaxID1 As Integer
    Private MaxID2 As Integer
    Private MaxID3 As Integer
    Private MaxID4 As Integer
End Class
