' Reads and writes INI settings through INIhelper and writes framed debug blocks through
' FileLogger. SucheKeyInSYS fills a caller's 1-based array from numbered keys until the list ends,
' SucheKeyInSYSDirect reads one exact key into slot 1, and PutKeyInSYSDirect writes one key.
' StoreDebugInfo frames each message and hands every line to Print2DebugFile, which reports its
' own failures back through StoreDebugInfo only once.
Imports btINIhelper
Imports btLogging
Imports System.IO
Imports System.Windows.Forms

Module mdlLMC
    ''' <summary>
    ''' Inside this module the loops use this counter, not the same-named field in LICGEN1. After
    ''' SucheKeyInSYS it holds the index of the entry that ended the list, or 401 when all 400 were
    ''' accepted.
    ''' </summary>
    Public SuchKeyValueAnzahl As Short

    Private mPath As String = Environment.CurrentDirectory
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub SucheKeyInSYS(ByRef sName As String, ByRef KName As String, _
                             ByRef SuchKeyValue() As String, _
                             ByRef Datei As String)

        ' Slots 1 to 400 are emptied first so that values from an earlier read cannot survive past
        ' the new end of the list.
        For SuchKeyValueAnzahl = 1 To MaxNoOfAttr
            SuchKeyValue(SuchKeyValueAnzahl) = ""
        Next

        Dim myINI As New INIhelper
        For SuchKeyValueAnzahl = 1 To MaxNoOfAttr
            ' Each entry is read from a key built from KName plus its index, e.g. KName "Attr"
            ' gives keys Attr1 to Attr400. The list ends at the first value that is empty or does
            ' not start with "<", a letter, a digit or "\"; the slots after it stay empty.
            SuchKeyValue(SuchKeyValueAnzahl) = myINI.ReadIniValue(sName, KName & SuchKeyValueAnzahl, Datei)
            ' OrElse stops on an empty value before Asc is reached, because Asc of an empty string
            ' raises an error. The rejected value stays in its slot: if Attr3 reads "#x", slots 1
            ' and 2 hold the list and the counter is 3.
            If SuchKeyValue(SuchKeyValueAnzahl) = "" OrElse Not (Left$(SuchKeyValue(SuchKeyValueAnzahl), 1) = "<" Or _
            (Asc(UCase(SuchKeyValue(SuchKeyValueAnzahl))) >= 65 And _
            Asc(UCase(SuchKeyValue(SuchKeyValueAnzahl))) <= 90) Or _
            (Asc(SuchKeyValue(SuchKeyValueAnzahl)) >= 48 And _
            Asc(SuchKeyValue(SuchKeyValueAnzahl)) <= 57) Or _
            Asc(SuchKeyValue(SuchKeyValueAnzahl)) = 92) Then Exit For
        Next
    End Sub
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub SucheKeyInSYSDirect(ByRef sName As String, ByRef KName As String, _
                                     ByRef SuchKeyValue() As String, _
                                     ByRef Datei As String)

        For SuchKeyValueAnzahl = 1 To MaxNoOfAttr
            SuchKeyValue(SuchKeyValueAnzahl) = ""
        Next

        Dim myINI As New INIhelper
        ' Only the exact key KName is read, with no index appended, so slots 2 to 400 stay empty.
        SuchKeyValue(1) = myINI.ReadIniValue(sName, KName, Datei)
    End Sub
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub PutKeyInSYSDirect(ByRef sName As String, ByRef KName As String, _
                                     ByRef Def As String, _
                                     ByRef Datei As String)

        Dim myINI As New INIhelper
        myINI.WriteIniValue(sName, KName, Def, Datei)

    End Sub
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Function GetHOMEPath() As String

        ' The uppercased path is cut before the first "\BIN": "C:\APP\BIN\DEBUG" has it at
        ' position 7, so Left takes 6 characters and gives "C:\APP". If the path has no "\BIN",
        ' InStr gives 0 and Left receives -1, which raises an error.
        GetHOMEPath = Left(GetStartupPath, (InStr(GetStartupPath, Path.DirectorySeparatorChar & "BIN") - 1))

    End Function
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Function GetStartupPath() As String
        Return UCase(Application.StartupPath)
    End Function
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub StoreDebugInfo(ByVal Message As String, Optional ByVal Info1 As String = "", Optional ByVal Info2 As String = "", Optional ByVal Info3 As String = "", Optional ByVal Info4 As String = "", Optional ByVal Info5 As String = "")
        Dim Msg As String
        On Error GoTo L0

        ' Each call writes a start line with date and time, the message, one line for each info
        ' argument that is not blank, and an end line.
        Msg = "======================== Start Debug Output - " & Now.ToLongDateString & " - " & Now.ToLongTimeString & "=========================="
        Call Print2DebugFile(Msg)
        Call Print2DebugFile(Message)
        If Trim(Info1) <> "" Then
            Msg = "Infozeile 1: " & Info1
            Call Print2DebugFile(Msg)
        End If
        If Trim(Info2) <> "" Then
            Msg = "Infozeile 2: " & Info2
            Call Print2DebugFile(Msg)
        End If
        If Trim(Info3) <> "" Then
            Msg = "Infozeile 3: " & Info3
            Call Print2DebugFile(Msg)
        End If
        If Trim(Info4) <> "" Then
            Msg = "Infozeile 4: " & Info4
            Call Print2DebugFile(Msg)
        End If
        If Trim(Info5) <> "" Then
            Msg = "Infozeile 5: " & Info5
            Call Print2DebugFile(Msg)
        End If
        Msg = "======================== End Debug Output - " & Now.ToLongDateString & " - " & Now.ToLongTimeString & "=========================="
        Call Print2DebugFile(Msg)
        Exit Sub
L0:
        MsgBox("Debugdatei nicht definiert in Modul: StoreDebugInfo", MsgBoxStyle.Exclamation)
    End Sub
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub Print2DebugFile(ByRef DbgMsg As String)
        Try
            If DebugOutputOn = True Then
                ' A new FileLogger is created for every line written.
                Dim logger As New FileLogger(DebugOutputFile)
                logger.LogMinCharacters = True
                logger.WriteLog(DbgMsg, EventLogEntryType.SuccessAudit)
            End If
        Catch ex As Exception
            ' A failure while this handler logs a failure is not handled again: StoreDebugInfo
            ' writes through this routine, which fails the same way and would recurse without end.
            Static Reporting As Boolean
            If Reporting Then Exit Sub
            Reporting = True
            Dim fullMessage As String = ex.Message & vbNewLine
            fullMessage += ex.StackTrace
            MsgBox(fullMessage, MsgBoxStyle.Critical)
            ' Reporting is still True here, so a failure while writing these details exits at the
            ' check above without showing another message box.
            StoreDebugInfo("Source: " & ex.Source, "Message: " & ex.Message, "StackTrace: " & ex.StackTrace)
            Reporting = False
        End Try
    End Sub
End Module
