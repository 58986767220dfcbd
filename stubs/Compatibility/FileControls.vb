' Stands in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility): VB6's file system
' controls DriveListBox, DirListBox and FileListBox over System.IO. The drives are the file system roots
' (on Linux the one root "/").

Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' Imitates VB6's drive, folder and file list boxes over System.IO, listing drives, folders and
    ''' files as plain text items.
    ''' </summary>
    Public Class DriveListBox
        Inherits ComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            For Each d As String In Environment.GetLogicalDrives()
                If System.IO.Path.GetPathRoot(d) = d Then Items.Add(d)
            Next
        End Sub

        ' The selected drive; set from any path on a drive, which selects that drive.
        Public Property Drive() As String
            Get
                Return CStr(SelectedItem)
            End Get
            Set(ByVal value As String)
                For i As Integer = 0 To Items.Count - 1
                    If value.StartsWith(CStr(Items(i)).TrimEnd("\"c, "/"c), StringComparison.OrdinalIgnoreCase) Then
                        SelectedIndex = i
                        Return
                    End If
                Next
                Throw New IOException("Device unavailable: " & value)
            End Set
        End Property
    End Class

    Public Class DirListBox
        Inherits ListBox

        Public Event Change As EventHandler
        Private m_Path As String
        Private ReadOnly m_Paths As New List(Of String)

        Public Sub New()
            Path = Directory.GetCurrentDirectory()
        End Sub

        ' The open folder: the list shows it and its parents, then its subfolders.
        ' A double click opens the folder clicked.
        Public Property Path() As String
            Get
                Return m_Path
            End Get
            Set(ByVal value As String)
                Dim full As String = System.IO.Path.GetFullPath(value)
                If Not Directory.Exists(full) Then Throw New DirectoryNotFoundException("Path not found: " & value)
                If full = m_Path Then Return
                m_Path = full
                Dim chain As New List(Of String)
                Dim d As String = full
                Do While d IsNot Nothing
                    chain.Insert(0, d)
                    d = System.IO.Path.GetDirectoryName(d)
                Loop
                Dim subs As String() = Directory.GetDirectories(full)
                Array.Sort(subs, StringComparer.OrdinalIgnoreCase)
                m_Paths.Clear()
                m_Paths.AddRange(chain)
                m_Paths.AddRange(subs)
                BeginUpdate()
                Items.Clear()
                For i As Integer = 0 To m_Paths.Count - 1
                    Dim name As String = System.IO.Path.GetFileName(m_Paths(i))
                    If name = "" Then name = m_Paths(i)
                    Items.Add(New String(" "c, 2 * Math.Min(i, chain.Count)) & name)
                Next
                SelectedIndex = chain.Count - 1
                EndUpdate()
                RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedIndex >= 0 Then Path = m_Paths(SelectedIndex)
        End Sub
    End Class

    Public Class FileListBox
        Inherits ListBox

        Private m_Path As String = Directory.GetCurrentDirectory()
        Private m_Pattern As String = "*.*"

        Public Sub New()
            ShowFiles()
        End Sub

        Public Property Path() As String
            Get
                Return m_Path
            End Get
            Set(ByVal value As String)
                m_Path = System.IO.Path.GetFullPath(value)
                ShowFiles()
            End Set
        End Property

        ' One or more patterns split by ";", matched without regard to case; "*.*" takes every file.
        Public Property Pattern() As String
            Get
                Return m_Pattern
            End Get
            Set(ByVal value As String)
                m_Pattern = value
                ShowFiles()
            End Set
        End Property

        ' The selected file's name. Set to a folder it shows that folder; set to a name it selects that file.
        Public Property FileName() As String
            Get
                Return If(SelectedIndex < 0, "", CStr(SelectedItem))
            End Get
            Set(ByVal value As String)
                If Directory.Exists(value) Then
                    Path = value
                Else
                    SelectedIndex = Items.IndexOf(value)
                End If
            End Set
        End Property

        Private Sub ShowFiles()
            Dim names As New List(Of String)
            If Directory.Exists(m_Path) Then
                For Each f As String In Directory.GetFiles(m_Path)
                    ' Only hidden files are skipped here, while the library's FileListBox by
                    ' default also leaves out system files.
                    If (File.GetAttributes(f) And FileAttributes.Hidden) <> 0 Then Continue For
                    Dim n As String = LCase(System.IO.Path.GetFileName(f))
                    For Each p As String In LCase(m_Pattern).Split(";"c)
                        p = p.Trim()
                        If n Like p OrElse (p.EndsWith(".*") AndAlso n Like p.Substring(0, p.Length - 2)) Then
                            names.Add(System.IO.Path.GetFileName(f))
                            Exit For
                        End If
                    Next
                Next
            End If
            names.Sort(StringComparer.OrdinalIgnoreCase)
            BeginUpdate()
            Items.Clear()
            Items.AddRange(names.ToArray())
            EndUpdate()
        End Sub
    End Class

End Namespace
