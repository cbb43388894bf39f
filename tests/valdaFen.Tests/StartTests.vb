''' <summary>
''' The program's start, its messages in both languages, and connecting to the test servers.
''' </summary>
Public Class StartTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test and disposes it afterwards, so every
    ''' test closes the window it started and the next test starts a new one.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub Start_ShowsTheUnregisteredTitle_WritesTheLicenceTemplate_AndFillsTheLists()
        ' StartMainForm copies the shipped valdaFen.ini and deletes Licence.INI. The start
        ' therefore finds no licence, adds the unregistered suffix to the title, and writes a
        ' licence file that has a Key= line.
        Dim frm As frmDBConverter = StartMainForm()

        Assert.EndsWith(" - [NOT REGISTERED VERSION]", frm.Text)
        Assert.True(frm.lblLicenceMsg.Visible)
        Assert.Contains("Key=", File.ReadAllLines(Path.Combine(HOMEPath, "Licence.INI")))
        ' The destination types are expected in alphabetical order. The language shown on a fresh
        ' start is also written back to the settings file.
        Assert.Equal({"MariaDB", "MS Access", "MS SQL Server", "MySQL", "Oracle", "PostgreSQL", "SQLite"}, frm.cmbDestDBtype.Items.Cast(Of String))
        Assert.Equal({"Deutsch", "English"}, frm.cmbLanguage.Items.Cast(Of Object).Select(Function(item) item.ToString))
        Assert.Equal("Deutsch", frm.cmbLanguage.Text)
        Assert.Contains("Language=Deutsch", File.ReadAllLines(INIfile))
        Assert.Equal("Komplette DB", frm.cmbMappingName.Text)
    End Sub

    <Fact>
    Public Sub AModuleMessage_ShowsInTheChosenLanguage()
        Dim frm As frmDBConverter = StartMainForm()

        ' No destination is connected, so creating the table fails into txtStatus and a message box.
        Assert.StartsWith("Fehler: ", MessageBoxesOf(Sub() CreateTable_PostgreSQL()).Single)
        Assert.Contains("Fehler beim Anlegen der Tabelle", frm.txtStatus.Text)
        ' Setting the combo's text switches the language that module messages use, so the same
        ' failure now reads in English. Each call must show exactly one box, because Single throws
        ' on none or on several.
        frm.cmbLanguage.Text = "English"
        Assert.StartsWith("Error: ", MessageBoxesOf(Sub() CreateTable_PostgreSQL()).Single)
        Assert.Contains("Failed to create table", frm.txtStatus.Text)
    End Sub

    <Theory>
    <InlineData("PostgreSQL", PostgreSQLDsn)>
    <InlineData("MariaDB", MariaDBDsn)>
    <InlineData("MySQL", MariaDBDsn)>
    <InlineData("SQLite", SQLiteDsn)>
    Public Sub ConnectAndDisconnect_ListAndClearTheTables(ByVal dbType As String, ByVal dsn As String)
        ' The probe table is recreated directly over ODBC before the program starts, so both table
        ' lists must contain it. The MySQL case reuses the MariaDB DSN.
        ExecuteOn(dsn, "DROP TABLE IF EXISTS connect_probe", "CREATE TABLE connect_probe (id INTEGER)")
        Dim frm As frmDBConverter = StartMainForm()

        ConnectSource(frm, dbType, dsn)
        ConnectDestination(frm, dbType, dsn)
        Assert.Contains("connect_probe", frm.cmbAccessTables.Items.Cast(Of String))
        Assert.Contains("connect_probe", frm.cmbMySQLTables.Items.Cast(Of String))
        ' The button frame is checked only after both sides are connected.
        Assert.True(frm.fraButtons.Enabled)

        ' After both disconnects, the lists must be empty, the buttons disabled and the source's
        ' connect button usable again.
        frm.cmdDisconnectSrcDB.PerformClick()
        frm.cmdDisconnectDestDB.PerformClick()
        Assert.Empty(frm.cmbAccessTables.Items)
        Assert.Empty(frm.cmbMySQLTables.Items)
        Assert.False(frm.fraButtons.Enabled)
        Assert.True(frm.cmdConnectSrcDB.Enabled)
    End Sub

    <Fact>
    Public Sub AWrongPassword_GivesTheProgramsOwnError_AndLeavesTheSideUnconnected()
        Dim frm As frmDBConverter = StartMainForm()

        ' Only the source side gets the wrong password. The driver's authentication text must
        ' reach a box, and nothing on that side may count as connected.
        Dim boxes As List(Of String) = MessageBoxesOf(Sub() ConnectSource(frm, "PostgreSQL", PostgreSQLDsn, "wrong"))
        Assert.Contains(boxes, Function(text) text.Contains("password authentication failed"))
        Assert.Empty(frm.cmbAccessTables.Items)
        Assert.False(frm.cmdDisconnectSrcDB.Enabled)
    End Sub

    <Fact>
    Public Sub GetHOMEPath_IsTheFolderAboveBin_WithItsCase()
        ' GetFullPath collapses the three ".." parts, so the expected home folder is the third
        ' folder above the startup folder.
        Assert.Equal(Path.GetFullPath(Path.Combine(Application.StartupPath, "..", "..", "..")), GetHOMEPath())
    End Sub

    <Fact>
    Public Sub DebugOutputIntoAMissingFolder_ShowsEachLinesFailureOnce()
        Dim debugFile As String = DebugOutputFile
        ' A new GUID-named folder under the temp path does not exist, so every write to this debug
        ' file fails.
        DebugOutputFile = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString, "valdaFenDebug.txt")
        DebugOutputOn = True
        ' The timer ends the output should the failures go on.
        Dim stopper As New Timer With {.Interval = 5000}
        AddHandler stopper.Tick, Sub() DebugOutputOn = False
        stopper.Start()
        Try
            ' The timer's tick can fire while message boxes are open. It turns debug output off
            ' and ends the failures should they keep coming.
            Dim boxes As List(Of String) = MessageBoxesOf(Sub() StoreDebugInfo("Sub: Check4Update - Message   : ", "unreachable"))
            ' Exactly four boxes are expected from this one call, each naming the debug file.
            Assert.Equal(4, boxes.Count)
            Assert.All(boxes, Sub(text) Assert.Contains("valdaFenDebug.txt", text))
        Finally
            ' These shared module settings are restored even when an assertion fails, so later
            ' tests see the original debug file and output off.
            stopper.Stop()
            DebugOutputOn = False
            DebugOutputFile = debugFile
        End Try
    End Sub

End Class
