Imports System.IO
Imports System.Net

#Region "AutoUpdate"
''' <summary>
''' Fetches the published version text, compares it with the running version, and on a newer one
''' offers to download the installer into a folder the user picks.
''' </summary>
Public Class cls_Check4Update
    Private ProductFile As String
    Private Version As String
    ''' <summary>
    ''' Shared, so the download address set by the latest check can be read without an instance.
    ''' </summary>
    Public Shared Downuri As String

    Dim Client As New WebClient

    ''' <summary>
    ''' A True argument runs the check without the "no updates" box, so a box appears only when a
    ''' newer version exists.
    ''' </summary>
    Public Sub AutoUpdateCheck(Check4Updates As Boolean)
        If Check4Updates Then
            Check4Update(False)
        End If
    End Sub
    ''' <summary>
    ''' Überprüft, ob eine neue Version verfügbar ist.
    ''' </summary>
    ''' <param name="NotifyOnNothing">Zeigt nur eine MessageBox, wenn KEINE neuere Version gefunden wurde.</param>
    Public Sub Check4Update(NotifyOnNothing As Boolean)
        Dim sourceUri As String = String.Empty
        ProductFile = "valdaFenSetup.exe"
        sourceUri = "http://updates.example/data/dbconverter/version.html"
        Downuri = "http://updates.example/data/dbconverter/" & ProductFile

        Dim myWebRequest As HttpWebRequest
        Dim myWebResponse As HttpWebResponse
        Dim myWebSource As Stream

        Dim myReadBuffer As Byte()
        ' VB array bounds are inclusive, so this buffer holds 100001 bytes, and the version text
        ' must fit in it.
        ReDim myReadBuffer(100000)
        ' bytesRead is the room left in the buffer, not a count read. The loop ends when the room
        ' reaches zero or the stream ends.
        Dim bytesRead As Integer = myReadBuffer.Length
        Dim totBytesRead As Integer = 0
        Try
            myWebRequest = CType(WebRequest.Create(sourceUri), HttpWebRequest)
            myWebResponse = CType(myWebRequest.GetResponse(), HttpWebResponse)
            myWebSource = myWebResponse.GetResponseStream()
            ' Download external Version File from Site and Read in Version Number of each file
            While bytesRead > 0
                ' Each Read appends at totBytesRead. For example, a 6-byte response read in one
                ' call gives totBytesRead 6 and room 99995, and the next Read returns 0 and ends
                ' the loop.
                Dim nRead As Integer = myWebSource.Read(myReadBuffer, totBytesRead, bytesRead)

                If nRead = 0 Then
                    Exit While
                End If
                totBytesRead += nRead

                bytesRead -= nRead
            End While
            ' FileMode.Create overwrites version.txt in the temp folder on each check before it is
            ' read back.
            Dim versionFile As String = Path.GetTempPath() & "version.txt"
            Dim myWriteBuffer As New FileStream(versionFile, FileMode.Create, FileAccess.Write)

            myWriteBuffer.Write(myReadBuffer, 0, totBytesRead)
            myWebSource.Close()
            myWriteBuffer.Close()

            Dim objReader As New StreamReader(versionFile)
            Dim OnlineVersion As String = objReader.ReadToEnd()

            objReader.Close()

            ' Trim drops surrounding spaces and line breaks. Text that is not two to four
            ' dot-separated numbers makes Version throw, which ends in the Catch.
            Dim Versionsnummer As New Version(OnlineVersion.Trim)

            ' Version compares component by component as numbers, so "1.10" counts as newer than
            ' "1.9", unlike a string comparison.
            If Versionsnummer > New Version(Application.ProductVersion) Then
                MessageBox.Show("A new update is available for download." & Environment.NewLine & "Application version:" & Application.ProductVersion & Environment.NewLine & "Version from download portal: " & OnlineVersion, "Download update", MessageBoxButtons.OK)
                Dim fbd As New FolderBrowserDialog
                Dim result As DialogResult = fbd.ShowDialog()
                ' Cancelling the folder dialog skips the download.
                If result = DialogResult.OK Then
                    ' DownloadFile blocks until the whole installer is saved under its product
                    ' file name in the chosen folder.
                    Client.DownloadFile(Downuri, fbd.SelectedPath + IO.Path.DirectorySeparatorChar + ProductFile)
                End If
            Else
                If NotifyOnNothing Then
                    MessageBox.Show("There are currently no updates available." & Environment.NewLine & "Application version:" & Application.ProductVersion & Environment.NewLine & "Version from download portal: " & OnlineVersion, "Download update", MessageBoxButtons.OK)
                End If
            End If
        Catch ex As Exception

            ' Any failure, whether in the request, the version text or the download, is written as
            ' three debug lines, and this method shows no box for it.
            StoreDebugInfo("Sub: Check4Update - Message   : ", ex.Message, "", "", "", "")
            StoreDebugInfo("Sub: Check4Update - Source    : ", ex.Source, "", "", "", "")
            StoreDebugInfo("Sub: Check4Update - StackTrace: ", ex.StackTrace, "", "", "", "")

        End Try
    End Sub

End Class
#End Region

#Region "OpenFileOrFolderDialog"
''' <summary>
''' Each method ignores the dialog's result and returns the chosen path. A cancelled new dialog
''' returns the path it started with, which is empty.
''' </summary>
Public Class OpenDialog
    Public Function GetPathName() As String
        Dim fbd As New FolderBrowserDialog

        fbd.ShowDialog()

        Return fbd.SelectedPath
    End Function
    Public Function GetFileName(ByVal StartPath As String, ByVal Filter As String) As String
        Dim loadFile As New OpenFileDialog()
        loadFile.InitialDirectory = StartPath
        loadFile.Filter = Filter
        loadFile.FilterIndex = 1
        ' RestoreDirectory puts the process's current directory back after the dialog closes.
        loadFile.RestoreDirectory = True
        loadFile.ShowDialog()

        Return loadFile.FileName
    End Function

    Public Function SaveFileName(ByVal StartPath As String, ByVal Filter As String) As String
        Dim saveFile As New SaveFileDialog()

        ' A blank filter falls back to showing all files.
        If Filter.Trim = "" Then
            Filter = "All Files (*.*)|*.*"
        End If
        saveFile.InitialDirectory = StartPath
        saveFile.Filter = Filter
        saveFile.FilterIndex = 1
        saveFile.RestoreDirectory = True
        saveFile.ShowDialog()

        Return saveFile.FileName
    End Function
End Class
#End Region

#Region "Combobox mit AutocompleteModus"
''' <summary>
''' The type name must be exactly "ComboBox", so controls derived from ComboBox get no handler. Each
''' matching control gets its own AutoCompleteClass instance.
''' </summary>
Public Class AddEventHandlerClass
    ''' <summary>
    ''' Registriert Eventhandler für alle benötigten Controle im Formular
    '''  Verfügbare Eventhandler:
    ''' - keyup für autocomplete von Comboboxen in Datagrids
    ''' </summary>
    ''' <param name="contr">Controls des Formulares</param>
    ''' <remarks>Überprüft, ob das jeweilige control einen Eventhandler benötigt und registriert ihn ggf.</remarks>
    Public Sub AddEventHandler(ByVal contr As Control)

        ' Add automplete to combobox in datagridview

        If contr.GetType().Name = "ComboBox" Then

            Dim AutoCompleteClass As New AutoCompleteClass
            AddHandler contr.KeyUp, AddressOf AutoCompleteClass.AutoComplete

        End If

    End Sub

End Class
#End Region

#Region "Combobox mit AutocompleteModus"
Public Class AutoCompleteClass
    ''' <summary>
    ''' The sender is late-bound. The text before the caret is looked up with FindString, which
    ''' finds the first item starting with it. For example, with items "MariaDB" and "MySQL", typing
    ''' "My" gives index 1, and "SQL" is selected after the caret so the next key types over it.
    ''' </summary>
    Public Sub AutoComplete(ByVal sender As Object, ByVal e As KeyEventArgs)

        Dim intIndex As Integer
        Dim intStart As Integer

        Select Case e.KeyCode

            ' Deleting and moving keys leave the text alone, so Backspace does not re-complete
            ' what the user just removed.
            Case Keys.Delete, Keys.Back, Keys.Left, Keys.Right, Keys.Up, Keys.Down, Keys.Tab
                Exit Sub

            Case Else
                'Start des Auto-Word-Complete
                intStart = sender.SelectionStart

                'Textfragement finden und gefundenes Position  im intIndex ablegen
                intIndex = sender.FindString(sender.Text.Substring(0, intStart))

        End Select

        ' -1 means no item starts with the typed text, which stays as typed.
        If intIndex = -1 Then

            Exit Sub

        Else

            sender.SelectedIndex = intIndex
            sender.SelectionStart = intStart
            ' The length is the whole text, so starting at intStart the selection runs to the end.
            sender.SelectionLength = sender.Text.Length

            Exit Sub

        End If

    End Sub

End Class
#End Region

#Region "ZipFiles - Packaging files into a single ZIP file"
Public Class ZipfileClass

    Public Function CreateZipFromFolder(SourceFolderPath As String, ZipFullTargetFilename As String, Optimization As System.IO.Compression.CompressionLevel) As String

        Try

            If IO.File.Exists(ZipFullTargetFilename) Then
                IO.File.Delete(ZipFullTargetFilename)
            End If
            ' An existing target is deleted first so CreateFromDirectory does not fail on it. With
            ' False, the folder's contents sit at the zip's root.
            System.IO.Compression.ZipFile.CreateFromDirectory(SourceFolderPath, ZipFullTargetFilename, Optimization, False)

        Catch ex As Exception
            ' The failure is thrown again with a prefixed message, and the original exception is
            ' kept as the inner one.
            Throw New Exception("ZipViaFramework45: ZipfileClass: ExtractZipToFolder: Error: " & ex.Message, ex)
        End Try

        Return String.Format("Created zip file: {0} from folder {1}", SourceFolderPath, ZipFullTargetFilename)

    End Function

    ''' <summary>
    ''' Unzips an NLS MadCap Log file
    ''' </summary>
    ''' <param name="ZipFullSourceFilename">Full filename of source file</param>
    ''' <param name="TargetFolderPath">Folder path for target file</param>
    ''' <param name="LogFileExtension">Either .ZIP or .GZ</param>
    Public Function UnZipFromFolder(ZipFullSourceFilename As String, TargetFolderPath As String, LogFileExtension As String) As String

        Dim ReducedFilename As String

        Try

            ' The extension is compared case-sensitively and must be ".ZIP" or ".GZ". Any other
            ' value does nothing and still returns the success text.
            If LogFileExtension = ".ZIP" Then
                ' Replace compares case-sensitively here, so the whole path is upper-cased first.
                ' For example, "C:\logs\a.zip" becomes "C:\LOGS\A".
                ReducedFilename = Replace(UCase(ZipFullSourceFilename), LogFileExtension, "")

                If IO.File.Exists(ReducedFilename) Then
                    IO.File.Delete(ReducedFilename)
                End If
                ' ExtractToDirectory throws if a file it extracts already exists in the target
                ' folder.
                System.IO.Compression.ZipFile.ExtractToDirectory(ZipFullSourceFilename, TargetFolderPath)

            ElseIf LogFileExtension = ".GZ" Then

                ' The unpacked file goes into TargetFolderPath, named as the source file (upper-cased) without ".GZ".
                ReducedFilename = Path.Combine(TargetFolderPath, Path.GetFileName(Replace(UCase(ZipFullSourceFilename), LogFileExtension, "")))

                If IO.File.Exists(ReducedFilename) Then
                    IO.File.Delete(ReducedFilename)
                End If

                ' The nested Using blocks close the decompressor and both files even when copying
                ' throws.
                Using sourceFile As FileStream = System.IO.File.OpenRead(ZipFullSourceFilename)
                    Using destinationFile As FileStream = System.IO.File.Create(ReducedFilename)
                        Using decompressor As IO.Compression.GZipStream = New IO.Compression.GZipStream(sourceFile, IO.Compression.CompressionMode.Decompress)
                            ' CopyTo streams the decompressed bytes into the new file, so the
                            ' whole file is never held in memory at once.
                            decompressor.CopyTo(destinationFile)

                            Console.WriteLine("Decompression complete.")
                        End Using
                    End Using
                End Using

            End If

        Catch ex As Exception
            Throw New Exception("ZipViaFramework45: ZipfileClass: ExtractZipToFolder: Error: " & ex.Message, ex)
        End Try

        Return String.Format("Unzip zip file: {0} from folder {1}", ZipFullSourceFilename, TargetFolderPath)

    End Function

End Class
#End Region
