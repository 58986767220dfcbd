<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKaijiKyoten
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

	Private components As System.ComponentModel.IContainer
	Friend WithEvents TopPanel As System.Windows.Forms.Panel
	Friend WithEvents MIddlePanel As System.Windows.Forms.Panel
	Friend WithEvents EditGrid As System.Windows.Forms.DataGridView
	Friend WithEvents PanelTopButton As System.Windows.Forms.Panel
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
	Friend WithEvents TextBoxSearch As System.Windows.Forms.TextBox
	Friend WithEvents ButtonSearch As System.Windows.Forms.Button
    Friend WithEvents LabelJigyopuServiceName As System.Windows.Forms.Label
	Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ComboBoxKaijiBunrui As System.Windows.Forms.ComboBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
