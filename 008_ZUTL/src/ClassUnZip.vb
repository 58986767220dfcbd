' Extracts a zip archive into a folder fixed at construction, and appends each extracted entry to
' a list the caller supplies. Two alternative methods use two different zip libraries.
' ExecuteUnZip reads entry names as Shift_JIS and lets exceptions reach the caller. UnZipFile
' catches any failure, shows it in a message box and returns False. Both run each entry name
' through ResolveEntryPath, which throws if the name would land outside the target folder.
Imports Ionic.Zip
Imports Ionic.Zlib

Public Class ClassUnZip
    Dim UnZipFolder As String = ""
    Dim ZipFileName As String = ""

    Public Sub New(ByVal _zipFileName As String, ByVal _UnZipFolder As String)
        ZipFileName = _zipFileName
        UnZipFolder = _UnZipFolder
    End Sub

    Public Function ExecuteUnZip(ByRef FileList As ArrayList) As Boolean
        Dim bRet As Boolean = False

        Dim ropt As New ReadOptions()
        ropt.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        ' zipのファイルを開く
        Using zip1 As ZipFile = ZipFile.Read(ZipFileName, ropt)

            ' 上書き解凍
            zip1.ExtractExistingFile = ExtractExistingFileAction.OverwriteSilently
            ' An archive with no entries returns False and adds nothing to the list.
            If (zip1.Count > 0) Then

                ' zip書庫内のすべてのファイルを解凍先フォルダに解凍する
                For Each e As ZipEntry In zip1
                    ' The path is resolved only to check containment and to find an existing file;
                    ' the extraction itself still targets UnZipFolder.
                    Dim targetPath As String = ResolveEntryPath(UnZipFolder, e.FileName)
                    If (System.IO.File.Exists(targetPath) = True) Then
                        System.IO.File.Delete(targetPath)
                    End If
                    e.Extract(UnZipFolder, ExtractExistingFileAction.OverwriteSilently)
                    ' Records the entry name as stored in the archive, not the full extracted path
                    ' that UnZipFile records.
                    FileList.Add(CType(e.FileName, System.Object))
                Next

                bRet = True
            End If
        End Using

        Return bRet
    End Function

    Public Function UnZipFile(ByRef FileList As ArrayList) As Boolean
        Dim bRet As Boolean = False

        Try

            Dim zFile As ICSharpCode.SharpZipLib.Zip.ZipFile

            ' ファイルを読み込み用に開く
            zFile = New ICSharpCode.SharpZipLib.Zip.ZipFile(ZipFileName)
            Try

                ' 書庫内のファイルを順に処理する。
                For Each zEntry As ICSharpCode.SharpZipLib.Zip.ZipEntry In zFile

                    ' Directory entries are skipped, because folders are created on demand from
                    ' the paths of file entries.
                    If (Not (zEntry Is Nothing)) AndAlso (zEntry.IsFile) Then
                        Dim strBaseName As String
                        Dim strFoldername As String
                        Dim strFileName As String

                        ' Called only for its check: a name that escapes UnZipFolder throws, and
                        ' the outer Catch reports it and returns False.
                        ResolveEntryPath(UnZipFolder, zEntry.Name)
                        strBaseName = System.IO.Path.GetFileName(zEntry.Name)
                        ' For a top-level entry such as a.txt the directory part is empty, so the
                        ' folder is UnZipFolder itself; CreateDirectory does nothing if the folder
                        ' already exists.
                        strFoldername = System.IO.Path.Combine(UnZipFolder, System.IO.Path.GetDirectoryName( _
                                         zEntry.Name))
                        System.IO.Directory.CreateDirectory(strFoldername)
                        strFileName = System.IO.Path.Combine(strFoldername, strBaseName)

                        ' Unzip
                        Using zStream As System.IO.Stream = zFile.GetInputStream(zEntry)
                            Using streamWriter As New System.IO.FileStream(strFileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)

                                Dim data(2047) As Byte
                                ' Copies in 2048-byte chunks until Read returns 0 at the end of
                                ' the entry.
                                While True
                                    Dim size As Integer = zStream.Read( _
                                        data, 0, data.Length)
                                    If (size = 0) Then
                                        Exit While
                                    Else
                                        streamWriter.Write(data, 0, size)
                                    End If
                                End While
                            End Using
                        End Using

                        FileList.Add(CType(strFileName, System.Object))

                    End If
                Next zEntry
            Finally
                zFile.Close()
            End Try

            bRet = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "リストアエラー")
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Returns the absolute path an entry name maps to under baseFolder, throwing IOException if it
    ''' would fall outside; an empty folder means the current directory.
    ''' </summary>
    Private Shared Function ResolveEntryPath(ByVal baseFolder As String, ByVal entryName As String) As String
        Dim basePath As String = If(String.IsNullOrEmpty(baseFolder), _
            System.IO.Directory.GetCurrentDirectory(), System.IO.Path.GetFullPath(baseFolder))
        ' The single trailing separator stops a sibling such as C:\out2 from passing the prefix
        ' test for C:\out. For example, entry ..\x.txt under C:\out resolves to C:\x.txt, which
        ' does not start with C:\out\, so it throws.
        basePath = basePath.TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar) _
            & System.IO.Path.DirectorySeparatorChar
        Dim fullPath As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(basePath, entryName))
        If Not fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
            Throw New System.IO.IOException("書庫内のパスが解凍先フォルダの外を指しています: " & entryName)
        End If
        Return fullPath
    End Function

End Class
