' Builds a zip archive at a fixed path from a list of file paths given at construction, with two
' alternative methods. ExecuteZip uses Shift_JIS entry names and the highest compression level,
' and any failure propagates to the caller. ZipFile uses the other library and signals failure
' only by returning False.
Imports Ionic.Zip
Imports Ionic.Zlib

Public Class ClassZip
    ''' <summary>
    ''' This root is passed to the name transform in ZipFile; ExecuteZip does not use it.
    ''' </summary>
    Dim ZipFolder As String = "."
    Dim ZipFileName As String
    Dim ZipFileList As ArrayList

    Public Sub New(ByVal FileName As String, ByVal FileList As ArrayList)
        ZipFileName = FileName
        ZipFileList = FileList
    End Sub

    Public Function ExecuteZip() As Boolean
        Dim bRet As Boolean = False

        Using zipset As ZipFile = New ZipFile( _
            System.Text.Encoding.GetEncoding("Shift_JIS"))

            ' 圧縮率を設定（高圧縮）
            zipset.CompressionLevel =  _
                Ionic.Zlib.CompressionLevel.BestCompression
            ' エラー対策処理
            zipset.ZipErrorAction = ZipErrorAction.Throw

            ' Each list item must be a String path, because any other type makes CType throw.
            For Each o As Object In ZipFileList
                Dim fileName As String = CType(o, String)
                Dim dirName As String = System.IO.Path.GetDirectoryName( _
                    fileName)
                ' Each file is stored inside the archive under a folder path equal to its own
                ' source directory.
                zipset.AddFile(fileName, dirName)
            Next o

            zipset.Save(ZipFileName)
            bRet = True
        End Using

        Return bRet
    End Function

    Public Function ZipFile() As Boolean
        Dim bRet As Boolean = False

        Dim zFile As ICSharpCode.SharpZipLib.Zip.ZipFile = Nothing
        Try
            zFile = _
                ICSharpCode.SharpZipLib.Zip.ZipFile.Create(ZipFileName)
            Dim nameTrans As ICSharpCode.SharpZipLib.Zip.ZipNameTransform = _
                New ICSharpCode.SharpZipLib.Zip.ZipNameTransform(ZipFolder)
            ' Additions are only queued between BeginUpdate and CommitUpdate, and nothing is
            ' written to the archive until CommitUpdate runs.
            zFile.BeginUpdate()

            For Each o As Object In ZipFileList
                Dim fileName As String = CType(o, String)
                Dim entryName As String = nameTrans.TransformFile(fileName)
                zFile.Add(fileName, entryName)
            Next o

            zFile.CommitUpdate()
            zFile.Close()
            bRet = True
        Catch ex As Exception

        Finally
            If zFile IsNot Nothing Then
                zFile.Close()
            End If
        End Try

        Return bRet
    End Function
End Class
