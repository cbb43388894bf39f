''' <summary>
''' The main window's menus and its language switch.
''' </summary>
Public Class MenuTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub TheLanguageSwitch_ChangesCaptionsAndMessages_AndSurvivesARestart()
        Dim frm As frmDBConverter = StartMainForm()

        frm.tabDBconnect.SelectedTab = frm.tabDBconfig
        ' The language is applied from the configuration tab; captions and the default mapping
        ' entry change at once, and the choice is written to the INI as Language=English.
        frm.cmbLanguage.Text = "English"
        frm.btnApplyLanguage.PerformClick()
        Assert.Equal("&Help", frm.mnuHelp.Text)
        Assert.Equal("Configuration", frm.tabDBconfig.Text)
        Assert.Equal("Complete DB", frm.cmbMappingName.Text)
        Assert.Contains("Language=English", File.ReadAllLines(INIfile))

        CloseMainForm()
        frm = StartMainForm(keepSettings:=True)
        Assert.Equal("English", frm.cmbLanguage.Text)
        Assert.Equal("&Help", frm.mnuHelp.Text)
        ' After the restart, message texts are English too, so the error box from this call starts
        ' with Error: instead of its German text.
        Assert.StartsWith("Error: ", MessageBoxesOf(Sub() CreateTable_PostgreSQL()).Single)
    End Sub

    <Fact>
    Public Sub TheUpdateCheck_ReportsNoUpdateForTheSameVersion_AndANewOneForAHigherVersion()
        Dim frm As frmDBConverter = StartMainForm()
        ' The version file served by the local update stub is kept in served so that Finally can
        ' restore it for later tests.
        Dim versionFile As String = Path.Combine(HOMEPath, "..", "..", "stubs", "updates", "data", "dbconverter", "version.html")
        Dim served As String = File.ReadAllText(versionFile)

        Assert.StartsWith("There are currently no updates available.", MessageBoxesOf(Sub() frm.mnuCheck4Updates.PerformClick()).Single)
        Try
            ' Higher versions, also with a part of two digits and with fewer than four digits.
            For Each higher As String In {"3.0.1.0", "10.0.0.0", "3.1"}
                File.WriteAllText(versionFile, higher)
                Assert.StartsWith("A new update is available for download.", MessageBoxesOf(Sub() frm.mnuCheck4Updates.PerformClick()).Single)
            Next
        Finally
            File.WriteAllText(versionFile, served)
        End Try
    End Sub

    <Fact>
    Public Sub TheNoInstallPackage_ZipsTheProgramsFilesFromHOMEPath()
        Dim frm As frmDBConverter = StartMainForm()
        ' The program's shipped files, beside the Licence.INI and valdaFen.ini of this start.
        Dim programFolder As String = Path.Combine(HOMEPath, "..", "..", "valdaFen")
        My.Computer.FileSystem.CopyDirectory(Path.Combine(programFolder, "doc"), Path.Combine(HOMEPath, "doc"), True)
        My.Computer.FileSystem.CopyDirectory(Path.Combine(programFolder, "images"), Path.Combine(HOMEPath, "images"), True)
        For Each name As String In {"Application Diary Book.txt", "EULA.rtf", "No_Install_Instructions.txt", "Readme.rtf"}
            File.Copy(Path.Combine(programFolder, name), Path.Combine(HOMEPath, name), True)
        Next

        ' The box text is the German prefix followed by the zip path, so cutting off the prefix
        ' leaves the path to open.
        Dim zipFile As String = MessageBoxesOf(Sub() frm.mnuCreateNoInstallPackage.PerformClick()).Single.Substring("NoInstall-Paket erstellt: ".Length)
        Using zip As Compression.ZipArchive = Compression.ZipFile.OpenRead(zipFile)
            ' Top-level names are taken from each entry's first path part, with duplicates removed
            ' and sorted case-insensitively, so bin and the two INI files of this start appear
            ' beside the copied files.
            Assert.Equal({"Application Diary Book.txt", "bin", "doc", "EULA.rtf", "images", "Licence.INI", "No_Install_Instructions.txt", "Readme.rtf", "valdaFen.ini"},
                         zip.Entries.Select(Function(entry) entry.FullName.Split("/"c)(0)).Distinct.OrderBy(Function(name) name, StringComparer.OrdinalIgnoreCase))
            Assert.Contains("doc/valdaFen.html", zip.Entries.Select(Function(entry) entry.FullName))
        End Using
        File.Delete(zipFile)
    End Sub

    <Fact>
    Public Sub UnZipFile_fromFolder_UnpacksAGzFileIntoTheTargetFolder()
        Dim source As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)).FullName
        Dim target As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)).FullName
        Dim gzFile As String = Path.Combine(source, "VALDAFENDEBUG.TXT.GZ")
        ' Disposing the writer closes the GZipStream, which finishes the compressed data before it
        ' is unpacked.
        Using writer As New StreamWriter(New Compression.GZipStream(File.Create(gzFile), Compression.CompressionMode.Compress))
            writer.Write("first line")
        End Using

        ' Unpacking strips the .GZ extension, so the text appears in the target folder as
        ' VALDAFENDEBUG.TXT.
        UnZipFile_fromFolder(gzFile, target, ".GZ")
        Assert.Equal("first line", File.ReadAllText(Path.Combine(target, "VALDAFENDEBUG.TXT")))
        Directory.Delete(source, True)
        Directory.Delete(target, True)
    End Sub

End Class
