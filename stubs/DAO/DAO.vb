' Plain stand-in for Microsoft.Office.Interop.Access.Dao with what AccessCreateDB calls. The Access
' engine (ACE/Jet, a Windows COM library) can't be had here, so CreateDatabase makes no .mdb or
' .accdb file: it raises NotSupportedException, which the program's own Try/Catch takes.
Public Enum DatabaseTypeEnum
    dbVersion10 = 1
    dbVersion11 = 8
    dbVersion20 = 16
    dbVersion30 = 32
    dbVersion40 = 64
    dbVersion120 = 128
    dbVersion140 = 256
    dbVersion150 = 512
End Enum

Public Class DBEngine
    Public Function CreateDatabase(Name As String, Locale As String, Optional [Option] As Object = Nothing) As Database
        Throw New NotSupportedException("no Access engine here: cannot create " & Name)
    End Function
End Class

Public Class Database
    Public Sub Close()
    End Sub
End Class
