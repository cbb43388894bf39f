''' <summary>
''' Lists the five registry root hives and the registry value types, the latter in their standard
''' numeric order.
''' </summary>
Module fnc_SyncOLrecords
    Enum reg_Category
        HKEY_CLASSES_ROOT
        HKEY_CURRENT_USER
        HKEY_LOCAL_MACHINE
        HKEY_USERS
        HKEY_CURRENT_CONFIG
    End Enum

    Enum reg_DataType
        REG_NONE
        REG_SZ
        REG_EXPAND_SZ
        REG_BINARY
        REG_DWORD
        ''' <summary>
        ''' Shares the value 4 with REG_DWORD, so the members after it continue from 5.
        ''' </summary>
        REG_DWORD_LITTLE_ENDIAN = 4
        REG_DWORD_BIG_ENDIAN
        REG_LINK
        REG_MULTI_SZ
        REG_RESOURCE_LIST
        REG_FULL_RESOURCE_DESCRIPTOR
        REG_RESOURCE_REQUIREMENTS_LIST
    End Enum

End Module
