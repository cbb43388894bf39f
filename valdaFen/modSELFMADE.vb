Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32.Registry
Imports System.Security.Cryptography
Imports btINIhelper
Imports btLogging
Imports btLanguage.TransmitLanguage
Module modSELFMADE

    Private Const KEY_ALL_ACCESS As Integer = &HF003F
    Private Const HKEY_LOCAL_MACHINE As Integer = &H80000002

    Private Const ERROR_SUCCESS As Short = 0
    Private Const REG_SZ As Short = 1 'Unicode nul terminated string
    Private Const REG_DWORD As Short = 4

    Private Const gREGKEYSYSINFOLOC As String = "SOFTWARE\Microsoft\Shared Tools Location"
    Private Const gREGVALSYSINFOLOC As String = "MSINFO"
    Private Const gREGKEYSYSINFO As String = "SOFTWARE\Microsoft\Shared Tools\MSINFO"
    Private Const gREGVALSYSINFO As String = "PATH"

    Public SuchKeyValueAnzahl As Short      'Index für SuchKeyValue()

    Private Const LicGenericVolSerialNo As String = "4969773161"

    Private Declare Ansi Function GetModuleFileName Lib "kernel32" Alias "GetModuleFileNameA" (ByVal hModule As Integer, ByVal lpFileName As String, ByVal nSize As Integer) As Integer
    Private Declare Ansi Function GetWindowWord Lib "user32" (ByVal hwnd As Long, ByVal nIndex As Long) As Integer
    Private Declare Ansi Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer
    Public Declare Ansi Function GetPixel Lib "gdi32" (ByVal hdc As Integer, ByVal X As Integer, ByVal Y As Integer) As Integer
    Private Declare Ansi Function LoadLibrary Lib "kernel32.dll" Alias "LoadLibraryA" (ByVal path As String) As IntPtr
    Private Declare Ansi Function GetProcAddress Lib "kernel32.dll" (ByVal library As IntPtr, ByVal procName As String) As IntPtr
    Private Declare Ansi Function FreeLibrary Lib "kernel32.dll" (ByVal library As IntPtr) As Boolean
    Private Declare Ansi Function IsThemeActive Lib "uxtheme.dll" () As Boolean
    Private Declare Ansi Function IsAppThemed Lib "uxtheme.dll" () As Boolean

    Dim FName As String = String.Empty

    Private Const LicFactor1 As Decimal = 4.497D
    Private Const LicFactor2 As Decimal = 3.2948D

    Public Sub SetHourglass(ByVal fShowHourGlass As Boolean)
        'sets mouse cursor to hour glass or resets it
        'preconditions: none
        'postconditions: mouse cursor has been changed

        'must be called with True prior to a lengthy operation
        'and then with False at the end of that operation

        'this call allows processing of windows messages so that if
        'a form's paint event occurs, the screen is repainted
        FA_DoEvents()

        If fShowHourGlass Then
            Cursor.Current = Cursors.WaitCursor
        Else
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Public Sub GetPathAndName(ByRef Pfad As String, ByRef Filename As String)
        Dim i As Short
        Dim ii As Short
        Dim zwFilename As String = String.Empty
        ' A path ending in a separator is left as is and Filename is not touched. An empty Pfad
        ' also leaves both unchanged, since the loop never runs.
        If Strings.Right(Pfad, 1) = Path.DirectorySeparatorChar Then Exit Sub

        zwFilename = Pfad
        ii = 0

        ' Each pass strips one leading char until no separator is left. For "C:\A\f.txt", pass 6
        ' finds "f.txt", so Pfad becomes Left(Pfad, 5) = "C:\A\" and keeps its trailing separator.
        For i = 1 To Pfad.Length
            ii = ii + 1
            If InStr(zwFilename, Path.DirectorySeparatorChar) Then
                zwFilename = Mid(zwFilename, 2)
            Else
                ' Without any separator, the first pass gives Filename = Pfad and Pfad = "".
                Filename = zwFilename
                Pfad = Left(Pfad, ii - 1)
                Exit For
            End If
        Next i
    End Sub

    Public Function IsInIDE() As Boolean

        ' This goes through GetHOMEPath and so needs "\BIN" in the startup path as well.
        If File.Exists(GetHOMEPath() & Path.DirectorySeparatorChar & "Dev.txt") = True Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function GetHOMEPath() As String

        'ermittelt das (alternative) Basisverzeichnis für die Anwendung
        'preconditions: /BIN muss im App.Path enthalten sein

        ' "\BIN" is searched in the upper-cased startup path, so "\bin" also matches, but the path
        ' is cut from Application.StartupPath and keeps its case. Only the first "\BIN" counts:
        ' "C:\Prog\bin\Release" gives "C:\Prog". Without it, InStr gives 0, the length is -1 and
        ' Left throws.
        Return Left(Application.StartupPath, InStr(GetStartupPath(), Path.DirectorySeparatorChar & "BIN") - 1)
    End Function

    Public Function GetAppDataPath() As String

        'ermittelt das (alternative) Basisverzeichnis für AppDaten

        Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & Path.DirectorySeparatorChar & Application.ProductName
    End Function

    Public Function GetStartupPath() As String

        'ermittelt das Basisverzeichnis "Startup" für die Anwendung

        Return UCase(Application.StartupPath)

    End Function

    Public Sub FA_DoEvents()
        Try
            ' Exceptions from message processing are swallowed here on purpose, so callers never
            ' see them.
            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Print2DebugFile(ByRef DbgMsg As String, ByVal DebugOutputOn As Boolean)
        Try
            ' With output off, nothing is written and no logger is created. With output on, a new
            ' FileLogger is made on every call.
            If DebugOutputOn = True Then
                Dim logger As New FileLogger(DebugOutputFile)
                logger.LogMinCharacters = True
                logger.WriteLog(DbgMsg, EventLogEntryType.SuccessAudit)
            End If
        Catch ex As Exception
            ' Logging errors are shown to the user and do not reach the caller. A failure while
            ' this handler reports one is not reported again: MsgBox2ScrnBox and StoreDebugInfo
            ' write through this routine, which fails the same way and would recurse without end.
            Static Reporting As Boolean
            If Reporting Then Exit Sub
            Reporting = True
            msg = ex.Message & vbCrLf
            msg &= ex.StackTrace
            MsgBox2ScrnBox(msg, MsgBoxStyle.Critical)
            StoreDebugInfo("Source: " & ex.Source, "Message: " & ex.Message, "StackTrace: " & ex.StackTrace)
            Reporting = False
        End Try
    End Sub

    Public Sub StoreDebugInfo(ByVal Message As String, Optional ByVal Info1 As String = "", Optional ByVal Info2 As String = "", Optional ByVal Info3 As String = "", Optional ByVal Info4 As String = "", Optional ByVal Info5 As String = "")
        'speichert die Debug-Info.

        On Error GoTo StoreDebugInfo_Error

        Print2DebugFile("======================== Start Debug Output - " & Now.ToLongDateString() & " - " & Now.ToLongTimeString() & "==========================", DebugOutputOn)

        Print2DebugFile(Message, DebugOutputOn)

        ' Empty or blank info lines are skipped. Every line passes the global DebugOutputOn, so
        ' nothing is written when it is off.
        If Trim(Info1) <> "" Then
            Print2DebugFile("Infozeile 1: " & Info1, DebugOutputOn)
        End If

        If Trim(Info2) <> "" Then
            Print2DebugFile("Infozeile 2: " & Info2, DebugOutputOn)
        End If

        If Trim(Info3) <> "" Then
            Print2DebugFile("Infozeile 3: " & Info3, DebugOutputOn)
        End If

        If Trim(Info4) <> "" Then
            Print2DebugFile("Infozeile 4: " & Info4, DebugOutputOn)
        End If

        If Trim(Info5) <> "" Then
            Print2DebugFile("Infozeile 5: " & Info5, DebugOutputOn)
        End If

        Print2DebugFile("======================== End Debug Output - " & Now.ToLongDateString() & " - " & Now.ToLongTimeString() & "==========================", DebugOutputOn)

        Exit Sub

StoreDebugInfo_Error:

        MsgBox2ScrnBox("Debugdatei nicht definiert in Modul: StoreDebugInfo", MsgBoxStyle.Exclamation)

    End Sub

    Public Sub Print2LogFile(ByRef Header As String, ByRef msg As String)

        'protokolliert in die Logdatei
        'preconditions: none

        If DevEnviron <> 0 Then
        End If

        Dim DbgMsg As String

        ' Header is put directly before the date, so callers end it with " - ".
        DbgMsg = Header & Now.ToLongDateString() & " - " & Now.ToLongTimeString() & " >>> " & msg

        ' This is written only when DebugOutputOn is set.
        Print2DebugFile(DbgMsg, DebugOutputOn)

    End Sub

    Public Sub MsgBox2ScrnBox(ByRef Message As String, ByRef Style As MsgBoxStyle)

        'preconditions: none
        'postconditions: message output

        Dim DEB_Wohin As String

        ' The box is modal, so the log lines are only written after the user closes it.
        MsgBox(Message, Style)

        DEB_Wohin = "======================== Start Message Output - " & Now.ToLongDateString() & " - " & Now.ToLongTimeString() & "=========================="

        Print2DebugFile(DEB_Wohin, DebugOutputOn)

        ' The style is logged as its number, e.g. Critical as 16 and Exclamation as 48.
        DEB_Wohin = "Message: " & Message & " +++ Context: " & Style

        Print2DebugFile(DEB_Wohin, DebugOutputOn)

        DEB_Wohin = "======================== End Message Output - " & Now.ToLongDateString() & " - " & Now.ToLongTimeString() & "=========================="

        Print2DebugFile(DEB_Wohin, DebugOutputOn)

    End Sub

    Public Sub SucheKeyInRegDirect(ByRef sName As String, ByRef KName As String, ByRef SuchLaenge As Short, ByRef SuchKeyValue() As String, ByRef SuchKeyValueAnzahl As Short)

        'sucht EINEN Eintrag in der Registry

        Dim Standard As String = ""

        If SuchLaenge > 0 Then
            ' A positive SuchLaenge cuts before trimming: "ABCDEF " with 4 gives "ABCD". Only slot
            ' 1 is written. The SuchKeyValueAnzahl parameter hides the module field and is only
            ' logged.
            SuchKeyValue(1) = Trim(Left(GetSetting("valdaFen", sName, KName, Standard), SuchLaenge))
        Else
            SuchKeyValue(1) = GetSetting("valdaFen", sName, KName, Standard)
        End If

        Dim msg As String

        msg = "SUB:  SucheKeyInRegDirect - "
        Dim DataStr As String = "Data from registry - matched: " & sName & "/" & KName & "/" & SuchLaenge & "/" & SuchKeyValue(1) & "/" & SuchKeyValueAnzahl

        Print2LogFile(msg, DataStr)

    End Sub

    Public Sub PutKeyInRegDirect(ByRef sName As String, ByRef KName As String, ByRef Def As String)

        'schreibt EINEN Eintrag in die Registry
        'preconditions: Name des Unterschlüssels (Unterschlüssel sind identisch zu den Klassen-Namen)

        Dim msg As String
        Dim DataStr As String

        ' The value is stored untrimmed, unlike PutKeyInSYSDirect.
        SaveSetting("valdaFen", sName, KName, Def)

        msg = "SUB:  PutKeyInDbsDirect - "
        DataStr = "Put Keys into registry: valdaFen/" & sName & "/" & KName & "/" & Def

        Print2LogFile(msg, DataStr)

    End Sub

    Public Sub SucheKeyInSYSDirect(ByRef sName As String, ByRef KName As String, ByRef SuchKeyValue() As String, ByRef Datei As String)

        'sucht EINEN Eintrag in der übergebenen INI-Datei

        SuchKeyValueAnzahl = 1
        ' This uses the module field as counter, so it is 401 afterwards. The array needs an upper
        ' bound of at least MaxNoOfAttr. Index 0 is never touched and only slot 1 gets a value.
        For SuchKeyValueAnzahl = 1 To MaxNoOfAttr
            SuchKeyValue(SuchKeyValueAnzahl) = ""
        Next SuchKeyValueAnzahl

        Dim inihlp As New INIhelper

        SuchKeyValue(1) = inihlp.ReadIniValue(sName, KName, Datei)
        StoreDebugInfo("SUB:  SucheKeyInSYSDirect - ", "Get Keys from INI file: " & sName & "/" & KName & "/" & SuchKeyValue(1) & "/" & Datei)

    End Sub

    Public Sub SucheKeyInSYS(ByRef sName As String, ByRef KName As String, ByRef SuchKeyValue() As String, ByRef Datei As String)

        'sucht alle Einträge in der übergebenen INI-Datei, im Gegensatz SUB: SucheKeyInSYSDirect "Directb" INI.ReadIniValue(sName, KName..)
        'die Variable "KName" wird um einen laufenden Index ergänzt
        ' SuchKeyValueAnzahl wird vorher als Index mit 1 vorbelegt
        'preconditions: Name des Unterschlüssels (Unterschlüssel sind identisch zu den Klassen-Namen)

        SuchKeyValueAnzahl = 1
        For SuchKeyValueAnzahl = 1 To MaxNoOfAttr
            SuchKeyValue(SuchKeyValueAnzahl) = ""
        Next SuchKeyValueAnzahl

        Dim inihlp As New INIhelper

        SuchKeyValueAnzahl = 1
        ' Reads KName1 to KName400, e.g. "Tab1" to "Tab400". Afterwards SuchKeyValueAnzahl is 401,
        ' not the number of keys found.
        For SuchKeyValueAnzahl = 1 To MaxNoOfAttr
            SuchKeyValue(SuchKeyValueAnzahl) = inihlp.ReadIniValue(sName, KName & SuchKeyValueAnzahl, Datei)
        Next SuchKeyValueAnzahl

    End Sub

    Public Sub PutKeyInSYSDirect(ByRef sName As String, ByRef KName As String, ByRef Def As String, ByRef Datei As String)

        'schreibt EINEN Eintrag in die übergebene INI-Datei

        Dim inihlp As New INIhelper

        ' The value is trimmed before writing, and the trimmed form is also logged.
        inihlp.WriteIniValue(sName, KName, Def.Trim, Datei)
        StoreDebugInfo("SUB:  PutKeyInSYSDirect - ", "Put Key into INI file: " & sName & "/" & KName & "/" & Def.Trim & "/" & Datei)

    End Sub

    Public Sub ShowErrorProvider(ByRef Contr As TextBox, ByRef Contr2 As StatusBar, ByRef ep As ErrorProvider)

        If Contr.Text.Trim.Length = 0 Then
            ep.SetError(Contr, "Daten sind einzugeben!")
            ' Panels(2) is the third panel, so the StatusBar needs at least three.
            Contr2.Panels(2).Text = "Daten sind einzugeben! DSN-Credentials sind zu prüfen."
            ' Tag is only set here and never cleared for valid input, so callers that check it
            ' must reset it.
            ep.Tag = "True"
        Else
            ep.SetError(Contr, "")
        End If

    End Sub

    Public Function RemoveAppPath(ByRef AppPfad As String) As String

        AppPfad = AppPfad.Trim
        If InStr(AppPfad, "App.Path") > 0 Then
            ' The placeholder is expected at the start: "App.Path\DATA\x.ini" (19 chars, InStr 1)
            ' drops Right(…, 8), keeps Right(…, 11) = "\DATA\x.ini" and prefixes HOMEPath. AppPfad
            ' is also changed in place.
            AppPfad = Right(AppPfad, AppPfad.Length - Right(AppPfad, InStr(AppPfad, "App.Path") + 7).Length)
            AppPfad = HOMEPath & AppPfad
        ElseIf InStr(AppPfad, "AppData.Path") > 0 Then
            ' Same cut for the 12-char placeholder: "AppData.Path\x.ini" (18 chars) keeps Right(…,
            ' 6) = "\x.ini" and prefixes AppDataPath.
            AppPfad = Right(AppPfad, AppPfad.Length - Right(AppPfad, InStr(AppPfad, "AppData.Path") + 11).Length)
            AppPfad = AppDataPath & AppPfad
        End If

        StoreDebugInfo("Function:  RemoveAppPath - ", "App path: " & AppPfad)

        Return AppPfad

    End Function

    Public Sub DetermineDateTimeFormat(ByVal GroupName_Source As String, ByVal GroupName As String, ByRef dtFmt_7_121 As String, ByRef dtFmt_122_135 As String, ByRef dtFmt_123 As String, ByRef dtFmt_125 As String, ByRef SourceCultureName As String, ByRef sourceDTfmt As String, ByRef TargetCultureName As String, ByRef targetDTfmt As String)

        'preconditions: glbSUBS.INIfile muss eingelesen sein

        Dim KeyPart As String
        ' Angaben zwischenspeichern
        KeyPart = "DateTimeFormat_7_121"
        SucheKeyInSYSDirect(GroupName, KeyPart, SuchKeyValue, INIfile)
        ' Each lookup clears slots 1 to 400 again, so every value must be copied out before the
        ' next call.
        dtFmt_7_121 = SuchKeyValue(1)
        KeyPart = "DateTimeFormat_122_135"
        SucheKeyInSYSDirect(GroupName, KeyPart, SuchKeyValue, INIfile)
        dtFmt_122_135 = SuchKeyValue(1)
        KeyPart = "DateTimeFormat_123"
        SucheKeyInSYSDirect(GroupName, KeyPart, SuchKeyValue, INIfile)
        dtFmt_123 = SuchKeyValue(1)
        KeyPart = "DateTimeFormat_125"
        SucheKeyInSYSDirect(GroupName, KeyPart, SuchKeyValue, INIfile)
        dtFmt_125 = SuchKeyValue(1)
        KeyPart = "SourceCultureName"
        ' Source culture and source format come from GroupName_Source. All other keys come from
        ' GroupName.
        SucheKeyInSYSDirect(GroupName_Source, KeyPart, SuchKeyValue, INIfile)
        SourceCultureName = SuchKeyValue(1)
        KeyPart = "TargetCultureName"
        SucheKeyInSYSDirect(GroupName, KeyPart, SuchKeyValue, INIfile)
        TargetCultureName = SuchKeyValue(1)
        KeyPart = "SourceDateTimeFormat"
        SucheKeyInSYSDirect(GroupName_Source, KeyPart, SuchKeyValue, INIfile)
        sourceDTfmt = SuchKeyValue(1)
        KeyPart = "TargetDateTimeFormat"
        SucheKeyInSYSDirect(GroupName, KeyPart, SuchKeyValue, INIfile)
        targetDTfmt = SuchKeyValue(1)

    End Sub

    Public Function ReadVersionValue() As String
        Dim rh As New btRegistyHandler.RegistyHandler
        Dim wertArt As Integer = 1
        Dim keyPath As String = "Software"
        Dim subKey As String = "dorvito technology\btDatabase Converter"
        Dim valueName As String = "Version"
        Return rh.readValue(wertArt, keyPath, subKey, valueName)
    End Function

End Module
