Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmMas_GroupSyurou
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declaring a control WithEvents lets this class attach handlers through Handles clauses.
    ''' Assigning a new control to the field moves those handlers onto the new instance and detaches
    ''' them from the old one.
    ''' </summary>
    Private WithEvents ImageList1 As ImageList
    ''' <summary>
    ''' Each field is declared without New, so it holds Nothing until a control is assigned; a
    ''' Handles clause attaches nothing before then, and reading a member first throws
    ''' NullReferenceException.
    ''' </summary>
    Private WithEvents FrameTop As System.Windows.Forms.GroupBox
    Private WithEvents cmbGroupName As System.Windows.Forms.ComboBox
    Private WithEvents ComboBoxSyurouBunrui As System.Windows.Forms.ComboBox
    Private WithEvents txtColTitle2 As System.Windows.Forms.TextBox
    Private WithEvents _Label1_0 As System.Windows.Forms.Label
    Private WithEvents _Label2_0 As System.Windows.Forms.Label
    Private WithEvents _Label2_1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Handles clauses name these fields directly, so renaming a field means renaming it in every
    ''' Handles clause too, or the code no longer compiles.
    ''' </summary>
    Private WithEvents btnMoveRiht As System.Windows.Forms.Button
    Private WithEvents btnMoveLeft As System.Windows.Forms.Button
    Private WithEvents cmbPrintTitle As System.Windows.Forms.ComboBox
    Private WithEvents BottomPanel As Panel
    Private WithEvents groupMainBotton As System.Windows.Forms.GroupBox
    Private WithEvents btnVotesCopy As System.Windows.Forms.Button
    Private WithEvents btnSpaceIns As System.Windows.Forms.Button
    Private WithEvents btnSumIns As System.Windows.Forms.Button
    Private WithEvents btnKeiriIns As System.Windows.Forms.Button
    Private WithEvents btnItemDelete As System.Windows.Forms.Button
    Private WithEvents btnPrint As System.Windows.Forms.Button
    Private WithEvents btnClose As System.Windows.Forms.Button
    Private WithEvents btnVotesIns As System.Windows.Forms.Button
    Private WithEvents btnVotesDelete As System.Windows.Forms.Button
    Private WithEvents btnVotesEdit As System.Windows.Forms.Button
    ''' <summary>
    ''' Being Private, these fields are reachable only from code in this class, including its other
    ''' partial files.
    ''' </summary>
    Private WithEvents TreeView1 As System.Windows.Forms.TreeView
    ''' <summary>
    ''' Radio buttons sharing one parent container uncheck each other when one is checked, so these
    ''' two stay exclusive only while they share a parent.
    ''' </summary>
    Private WithEvents optPaperSize_A3 As RadioButton
    Private WithEvents optPaperSize_A4V As RadioButton
    Private WithEvents ComboBoxJigyousyo As ComboBox
End Class
