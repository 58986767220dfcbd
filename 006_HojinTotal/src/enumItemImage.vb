''' <summary>
''' Three image kinds: closed folder is 0, opened folder is 1, file is 2.
''' </summary>
Public Enum enumItemImage
    ClosedFolder
    OpenedFolder
    File
End Enum
