' Stands in for the enums of the ADODB and ADOX COM libraries, with ADO's values; only the members the project names.
Namespace ADODB
    Public Enum CursorTypeEnum
        adOpenForwardOnly = 0
        adOpenKeyset = 1
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum
    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockPessimistic = 2
        adLockOptimistic = 3
    End Enum
    Public Enum CursorLocationEnum
        adUseServer = 2
        adUseClient = 3
        adUseClientBatch = 3
    End Enum
    ''' <summary>Imported by name in 007; no member of it is used.</summary>
    Public Enum CursorOptionEnum
        adAddNew = &H1000400
    End Enum
    Public Enum DataTypeEnum
        adInteger = 3
        adDouble = 5
        adCurrency = 6
        adDate = 7
        adBigInt = 20
        adVarWChar = 202
    End Enum
    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum
    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum
    Public Enum SchemaEnum
        adSchemaColumns = 4
        adSchemaTables = 20
    End Enum
    Public Enum SearchDirectionEnum
        adSearchForward = 1
    End Enum
    Public Enum EditModeEnum
        adEditNone = 0
        adEditInProgress = 1
        adEditAdd = 2
    End Enum
    Public Enum FilterGroupEnum
        adFilterNone = 0
    End Enum
    Public Enum BookmarkEnum
        adBookmarkFirst = 1
    End Enum
    Public Enum AffectEnum
        adAffectCurrent = 1
    End Enum
    Public Enum CommandTypeEnum
        adCmdText = 1
        adCmdTableDirect = 512
    End Enum
End Namespace

Namespace ADOX
    Public Enum DataTypeEnum
        adInteger = 3
        adCurrency = 6
        adVarWChar = 202
    End Enum
End Namespace
