' Folder-selection dialog that edits a shared data-folder path. Load starts from the stored path
' and falls back to the application folder when the path is empty or missing. Picking a drive
' moves the directory list, and the directory list updates the path box and the CSV file list. OK
' saves the path box text, while Cancel raises a cancel flag.
Option Strict Off
Option Explicit On

Imports System.IO


Partial Friend Class frmGetData
	Inherits System.Windows.Forms.Form
	' The choice is kept in ModuleZaimu.GetDataPath, which Main and frmLogIn read.
	Public Property GetDataPath As String
		Get
			Return ModuleZaimu.GetDataPath
		End Get
		Set(value As String)
			ModuleZaimu.GetDataPath = value
		End Set
	End Property
	
	Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click
		' Cancel only sets the flag and leaves the stored path as it was.
		GetDataCancel = True
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
	End Sub
	
	Private Sub comOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comOk.Click
		' Whatever is in the path box is saved, including hand-typed text, without checking that
		' the folder exists.
		GetDataPath = txtPath.Text
		Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub
	
	Private Sub Dir1_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dir1.Change
		txtPath.Text = Dir1.Path
		File1.FileName = Dir1.Path
	End Sub
	
	Private Sub Drive1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Drive1.SelectedIndexChanged
        Try
            ' If the drive cannot be opened, the error is swallowed and the directory list stays
            ' on its previous folder.
            Dir1.Path = Drive1.Drive
        Catch ex As Exception
        End Try
	End Sub
	
	''' <summary>
	''' Call this before showing the form, because Load reads the stored path to choose its starting
	''' folder.
	''' </summary>
	Public Sub SetDataPath(ByRef DataPath As String)
        GetDataPath = DataPath

    End Sub


    Private Sub frmGetData_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        txtPath.Text = ""
        Label1.Text = "施設データの含まれるフォルダを指定して下さい。"
        If GetDataPath = "" Then
            GetDataPath = My.Application.Info.DirectoryPath

            Drive1.Drive = System.IO.Directory.GetDirectoryRoot(My.Application.Info.DirectoryPath)


        End If

        ' A folder that no longer exists also falls back to the application folder.
        If Directory.Exists(GetDataPath) = False Then
            GetDataPath = My.Application.Info.DirectoryPath

            Drive1.Drive = System.IO.Directory.GetDirectoryRoot(My.Application.Info.DirectoryPath)
            Dir1.Path = My.Application.Info.DirectoryPath
        Else

            Drive1.Drive = GetDataPath
            Dir1.Path = GetDataPath

        End If
        txtPath.Text = GetDataPath
        ' The file list is disabled, so it only displays CSV files and cannot be used to pick one.
        File1.Enabled = False
        File1.Pattern = "*.CSV"

    End Sub

    Private Sub ShowDirectory()

    End Sub


    Private Sub ShowDriveNodes()

    End Sub


    Private Sub treeView1_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)


    End Sub
    Private Sub AddSubNode(ByRef nodParent As System.Windows.Forms.TreeNodeCollection, ByRef strParentKey As String, ByVal strName As String, ByVal intImage As Integer, ByVal intSelectedImage As Integer, ByVal bolSubExist As Boolean)

    End Sub

    Private Sub treeView1_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)


    End Sub
End Class
