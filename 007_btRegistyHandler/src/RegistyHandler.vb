Imports Microsoft.Win32

''' <summary>
''' Reads values from the registry (under Mono, its file-based registry).
''' </summary>
Public Class RegistyHandler

    ''' <summary>
    ''' The value valueName of keyPath\subKey as text, "" when the key or the value is missing.
    ''' wertArt chooses the hive: 1 HKEY_CURRENT_USER, 2 HKEY_LOCAL_MACHINE, 3 HKEY_CLASSES_ROOT,
    ''' 4 HKEY_USERS, 5 HKEY_CURRENT_CONFIG.
    ''' </summary>
    Public Function readValue(ByVal wertArt As Integer, ByVal keyPath As String, ByVal subKey As String, ByVal valueName As String) As String
        Dim hive As RegistryKey
        Select Case wertArt
            Case 2 : hive = Registry.LocalMachine
            Case 3 : hive = Registry.ClassesRoot
            Case 4 : hive = Registry.Users
            Case 5 : hive = Registry.CurrentConfig
            Case Else : hive = Registry.CurrentUser
        End Select
        Using key As RegistryKey = hive.OpenSubKey(keyPath & "\" & subKey)
            If key Is Nothing Then Return ""
            Dim value As Object = key.GetValue(valueName)
            If value Is Nothing Then Return ""
            Return value.ToString
        End Using
    End Function

End Class
