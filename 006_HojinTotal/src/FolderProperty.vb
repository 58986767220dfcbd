''' <summary>
''' Groups three 64-bit counts for a folder: a size, a file count and a folder count.
''' </summary>
Public Structure FolderProperty
    Public Size As Long
    Public FileCount As Long
    Public FolderCount As Long
End Structure
