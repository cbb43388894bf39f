' Stand-in for Microsoft's ADO (a COM library, not to be had here) over System.Data.Odbc and
' unixODBC: the enums the program names, with ADO's own numeric values.
Public Enum DataTypeEnum
    adSmallInt = 2
    adInteger = 3
    adSingle = 4
    adDouble = 5
    adCurrency = 6
    adDate = 7
    adBoolean = 11
    adUnsignedTinyInt = 17
    adBigInt = 20
    adUnsignedBigInt = 21
    adGUID = 72
    adBinary = 128
    adWChar = 130
    adNumeric = 131
    adDBDate = 133
    adDBTime = 134
    adDBTimeStamp = 135
    adVarChar = 200
    adVarWChar = 202
    adLongVarWChar = 203
    adVarBinary = 204
    adLongVarBinary = 205
End Enum

Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum

Public Enum CursorLocationEnum
    adUseServer = 2
    adUseClient = 3
End Enum

Public Enum CursorTypeEnum
    adOpenDynamic = 2
End Enum

Public Enum LockTypeEnum
    adLockReadOnly = 1
    adLockPessimistic = 2
    adLockOptimistic = 3
End Enum

Public Enum ConnectModeEnum
    adModeReadWrite = 3
End Enum

Public Enum IsolationLevelEnum
    adXactReadCommitted = 4096
End Enum

Public Enum SchemaEnum
    adSchemaTables = 20
End Enum

Public Enum ParameterDirectionEnum
    adParamInput = 1
End Enum
