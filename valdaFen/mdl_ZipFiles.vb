' Packs a source folder into a timestamped .zip file in a target folder, and unpacks archives,
' with all unpacking and whole-folder packing going through the shared ZipfileClass instance.
' BackupZIP names the archive and chooses between zipping the whole folder and adding matching
' top-level files one by one. Each worker maps the level text to a CompressionLevel. Each one logs
' any exception to StoreDebugInfo instead of rethrowing it, so callers get no error signal.
Imports System.IO
Imports System.IO.Compression

Module mdl_ZipFiles
    ''' <summary>
    ''' Visual Basic names are case-insensitive, so this field hides the ZipFile class inside the
    ''' module, which is why the file-by-file path spells out System.IO.Compression.ZipFile.
    ''' </summary>
    Private zipfile As New ZipfileClass

    ''' <summary>
    ''' Returns only the archive's file name, not its folder, and returns it even when creation
    ''' failed, since both workers swallow exceptions; func 1 zips the whole folder and any other
    ''' value zips matching top-level files.
    ''' </summary>
    Public Function BackupZIP(func As Short, ByVal SourceFolder As String, ByVal TargetFolder As String, ByVal CompressionLevel As String, Optional IncludePattern As String = "") As String
        Dim TargetFile As String

        ' Takes the text after the last separator, so C:\data\logs gives logs; a trailing
        ' separator leaves it empty, and the name then starts with the underscore.
        TargetFile = Mid(SourceFolder, InStrRev(SourceFolder, Path.DirectorySeparatorChar) + 1)
        ' Now.Ticks keeps repeated backups of one folder apart, for example logs_ followed by the
        ' tick count and .zip.
        TargetFile = TargetFile & "_" & Now.Ticks.ToString & ".zip"

        If func = 1 Then
            CreateZipFile_fromFolder(SourceFolder, TargetFolder, TargetFile, CompressionLevel)
        Else
            CreateZipFile_fromFiles(SourceFolder, TargetFolder, TargetFile, CompressionLevel, IncludePattern)
        End If

        Return TargetFile
    End Function
    Private Sub CreateZipFile_fromFolder(ByVal SourceFolder As String, ByVal TargetFolder As String, ByVal TargetFile As String, ByVal CompressionLevel As String)
        Dim result As String = String.Empty
        Dim cLevel As IO.Compression.CompressionLevel

        Try
            ' Matches exact text only; any other value, including an empty string, falls back to
            ' Fastest.
            Select Case CompressionLevel
                Case "Fastest"
                    cLevel = IO.Compression.CompressionLevel.Fastest
                Case "Optimal"
                    cLevel = IO.Compression.CompressionLevel.Optimal
                Case "NoCompression"
                    cLevel = IO.Compression.CompressionLevel.NoCompression
                Case Else
                    cLevel = IO.Compression.CompressionLevel.Fastest
            End Select

            result = zipfile.CreateZipFromFolder(SourceFolder, TargetFolder & Path.DirectorySeparatorChar & TargetFile, cLevel)

        Catch ex As Exception
            StoreDebugInfo("Sub: CreateZipFile_fromFolder - result    : ", result, "", "", "", "")
            StoreDebugInfo("Sub: CreateZipFile_fromFolder - Message   : ", ex.Message, "", "", "", "")
            StoreDebugInfo("Sub: CreateZipFile_fromFolder - Source    : ", ex.Source, "", "", "", "")
            StoreDebugInfo("Sub: CreateZipFile_fromFolder - StackTrace: ", ex.StackTrace, "", "", "", "")

        End Try
    End Sub
    Private Sub CreateZipFile_fromFiles(ByVal SourceFolder As String, ByVal TargetFolder As String, ByVal TargetFile As String, ByVal CompressionLevel As String, IncludePattern As String)
        Dim result As String = String.Empty
        Dim cLevel As IO.Compression.CompressionLevel

        Try
            Select Case CompressionLevel
                Case "Fastest"
                    cLevel = IO.Compression.CompressionLevel.Fastest
                Case "Optimal"
                    cLevel = IO.Compression.CompressionLevel.Optimal
                Case "NoCompression"
                    cLevel = IO.Compression.CompressionLevel.NoCompression
                Case Else
                    cLevel = IO.Compression.CompressionLevel.Fastest
            End Select

            ' create the new zip file
            Using ziparchive As IO.Compression.ZipArchive = System.IO.Compression.ZipFile.Open(TargetFolder & Path.DirectorySeparatorChar & TargetFile, IO.Compression.ZipArchiveMode.Create)
                ' GetFiles lists only the top level, so subfolders are not archived on this path.
                Dim myFiles() As String = Directory.GetFiles(SourceFolder)
                Dim sItem As String
                For Each item As String In myFiles
                    ' InStr tests the full path, not just the file name, so a pattern that occurs
                    ' anywhere in the folder path selects every file; an empty pattern makes InStr
                    ' return 1, so every file is included.
                    If InStr(item, IncludePattern) > 0 Then
                        ' Entries use the bare file name, which gives a flat archive.
                        sItem = Mid(item, InStrRev(item, Path.DirectorySeparatorChar) + 1)
                        ziparchive.CreateEntryFromFile(item, sItem, cLevel) 'This will add files to the zip archive
                    End If
                Next

            End Using

        Catch ex As Exception
            StoreDebugInfo("Sub: CreateZipFile_fromFiles - result    : ", result, "", "", "", "")
            StoreDebugInfo("Sub: CreateZipFile_fromFiles - Message   : ", ex.Message, "", "", "", "")
            StoreDebugInfo("Sub: CreateZipFile_fromFiles - Source    : ", ex.Source, "", "", "", "")
            StoreDebugInfo("Sub: CreateZipFile_fromFiles - StackTrace: ", ex.StackTrace, "", "", "", "")

        End Try
    End Sub
    Public Sub UnZipFile_fromFolder(ByVal SourceFolder As String, ByVal TargetFolder As String, ByVal LogFileExtension As String)
        Dim result As String = String.Empty

        Try
            ' ZipfileClass does all the unpacking work, including whatever use it makes of
            ' LogFileExtension; here errors are only logged.
            result = zipfile.UnZipFromFolder(SourceFolder, TargetFolder, LogFileExtension)

        Catch ex As Exception
            StoreDebugInfo("Sub: UnZipFile_fromFolder - result    : ", result, "", "", "", "")
            StoreDebugInfo("Sub: UnZipFile_fromFolder - Message   : ", ex.Message, "", "", "", "")
            StoreDebugInfo("Sub: UnZipFile_fromFolder - Source    : ", ex.Source, "", "", "", "")
            StoreDebugInfo("Sub: UnZipFile_fromFolder - StackTrace: ", ex.StackTrace, "", "", "", "")

        End Try
    End Sub

End Module
