' Declares the Win32 GetVolumeInformation call and holds program-wide state: the attribute array
' the INI readers fill, the debug output settings, a title constant and the dd.MM.yyyy date
' format.
Imports System.Runtime.InteropServices
Imports btINIhelper
Imports btLogging

Module LICGEN1
#Region "Var for importing API"
    'Declarations for disk
    Public Declare Ansi Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName _
    As String, ByVal lpVolumeNameBuffer As String, ByVal _
    nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber _
    As Integer, ByRef lpMaximumComponentLength As Integer, _
    ByRef lpFileSystemFlags As Integer, ByVal _
    lpFileSystemNameBuffer As String, ByVal _
    nFileSystemNameSize As Integer) As Integer
#End Region
#Region "Globals"

    Public Const MaxNoOfAttr As Short = 400
    ''' <summary>
    ''' Indexes run from 0 to 400, but the readers in mdlLMC fill only slots 1 to 400.
    ''' </summary>
    Public SuchKeyValue(MaxNoOfAttr) As String
    Public SuchKeyValueAnzahl As Short
    Public DebugOutputFile As String = "btLicenceManagerDebug.txt"
    Public ssThousand As String
    Public ssDecimal As String
    Public ssCurrency As String
    Public LicSuccess As Short
    Public Factor1 As Decimal, Factor2 As Decimal
    Public VonBound As String, BisBound As String
    Public Const RegTitle As String = "btLicenceManager"
    Public Const DtFormat As String = "dd.MM.yyyy"
    Public DebugFile As String
    ''' <summary>
    ''' Print2DebugFile writes nothing while this is False.
    ''' </summary>
    Public DebugOutputOn As Boolean

#End Region
End Module
