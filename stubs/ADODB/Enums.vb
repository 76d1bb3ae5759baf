' Stand-in for the ADODB COM library (Microsoft ActiveX Data Objects): the enums the program uses.
Namespace ADODB
    Public Enum AffectEnum
        adAffectCurrent = 1
        adAffectGroup = 2
        adAffectAll = 3
        adAffectAllChapters = 4
    End Enum
    Public Enum CommandTypeEnum
        adCmdUnspecified = -1
        adCmdText = 1
        adCmdTable = 2
        adCmdStoredProc = 4
        adCmdUnknown = 8
        adCmdFile = 256
        adCmdTableDirect = 512
    End Enum
    Public Enum CursorLocationEnum
        adUseNone = 1
        adUseServer = 2
        adUseClient = 3
    End Enum
    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenKeyset = 1
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum
    Public Enum CursorEnum
        adUseNone = 1
    End Enum
    Public Enum CursorOptionEnum
        adHoldRecords = 256
        adMovePrevious = 512
        adAddNew = 16778240
        adDelete = 16779264
        adUpdate = 16809984
        adBookmark = 8192
        adApproxPosition = 16384
        adUpdateBatch = 65536
        adResync = 131072
        adNotify = 262144
        adFind = 524288
        adSeek = 4194304
        adIndex = 8388608
    End Enum
    Public Enum DataTypeEnum
        adEmpty = 0
        adTinyInt = 16
        adSmallInt = 2
        adInteger = 3
        adBigInt = 20
        adUnsignedTinyInt = 17
        adUnsignedSmallInt = 18
        adUnsignedInt = 19
        adUnsignedBigInt = 21
        adSingle = 4
        adDouble = 5
        adCurrency = 6
        adDecimal = 14
        adNumeric = 131
        adBoolean = 11
        adError = 10
        adUserDefined = 132
        adVariant = 12
        adIDispatch = 9
        adIUnknown = 13
        adGUID = 72
        adDate = 7
        adDBDate = 133
        adDBTime = 134
        adDBTimeStamp = 135
        adBSTR = 8
        adChar = 129
        adVarChar = 200
        adLongVarChar = 201
        adWChar = 130
        adVarWChar = 202
        adLongVarWChar = 203
        adBinary = 128
        adVarBinary = 204
        adLongVarBinary = 205
    End Enum
    Public Enum EditModeEnum
        adEditNone = 0
        adEditInProgress = 1
        adEditAdd = 2
        adEditDelete = 4
    End Enum
    Public Enum EventStatusEnum
        adStatusOK = 1
        adStatusErrorsOccurred = 2
        adStatusCantDeny = 3
        adStatusCancel = 4
        adStatusUnwantedEvent = 5
    End Enum
    Public Enum ExecuteOptionEnum
        adOptionUnspecified = -1
        adAsyncExecute = 16
        adAsyncFetch = 32
        adAsyncFetchNonBlocking = 64
        adExecuteNoRecords = 128
    End Enum
    Public Enum FieldAttributeEnum
        adFldUnspecified = -1
        adFldMayDefer = 2
        adFldUpdatable = 4
        adFldUnknownUpdatable = 8
        adFldFixed = 16
        adFldIsNullable = 32
        adFldMayBeNull = 64
        adFldLong = 128
        adFldRowID = 256
        adFldKeyColumn = 32768
    End Enum
    Public Enum FilterGroupEnum
        adFilterNone = 0
        adFilterPendingRecords = 1
        adFilterAffectedRecords = 2
        adFilterFetchedRecords = 3
        adFilterConflictingRecords = 5
    End Enum
    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockPessimistic = 2
        adLockOptimistic = 3
        adLockBatchOptimistic = 4
    End Enum
    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
        adStateConnecting = 2
        adStateExecuting = 4
        adStateFetching = 8
    End Enum
    Public Enum ParameterDirectionEnum
        adParamUnknown = 0
        adParamInput = 1
        adParamOutput = 2
        adParamInputOutput = 3
        adParamReturnValue = 4
    End Enum
    Public Enum SchemaEnum
        adSchemaProviderSpecific = -1
        adSchemaColumns = 4
        adSchemaIndexes = 12
        adSchemaTables = 20
        adSchemaPrimaryKeys = 28
    End Enum
    Public Enum SearchDirectionEnum
        adSearchBackward = -1
        adSearchForward = 1
    End Enum
    Public Enum StringFormatEnum
        adClipString = 2
    End Enum
    Public Enum BookmarkEnum
        adBookmarkCurrent = 0
        adBookmarkFirst = 1
        adBookmarkLast = 2
    End Enum
    Public Enum ConnectModeEnum
        adModeUnknown = 0
        adModeRead = 1
        adModeWrite = 2
        adModeReadWrite = 3
        adModeShareDenyRead = 4
        adModeShareDenyWrite = 8
        adModeShareExclusive = 12
        adModeShareDenyNone = 16
    End Enum
End Namespace
