''' <summary>
''' The DSN lists, the DSN-Credentials tab, its connection string and the credentials btnSave keeps.
''' </summary>
Public Class DsnTests
    Implements IDisposable

    ' .ci/test defines it in /etc/odbc.ini.
    Private Const SystemDsn As String = "valdaFen_sys_SQLite"

    ''' <summary>
    ''' xUnit makes a new instance for each test and disposes it afterwards, so the main form a test
    ''' opened is closed even when one of its assertions fails.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub TheDsnLists_ShowTheUserOrTheSystemDsns_AndTheDriversAreListed()
        Dim frm As frmDBConverter = StartMainForm()

        ' The source list starts out showing user DSNs, so the PostgreSQL user DSN is listed and
        ' the system DSN is not.
        Assert.Contains(PostgreSQLDsn, frm.cmbSrcDSN.Items.Cast(Of String))
        Assert.DoesNotContain(SystemDsn, frm.cmbSrcDSN.Items.Cast(Of String))
        Assert.Contains("MariaDB Unicode", frm.cmbSrcDriver.Items.Cast(Of String))
        ' Switching the destination to system DSNs refills cmbDestDSN with the other kind only, so
        ' the user DSN that was listed on the source side is absent here.
        frm.optDestSystemDSN.PerformClick()
        Assert.Contains(SystemDsn, frm.cmbDestDSN.Items.Cast(Of String))
        Assert.DoesNotContain(PostgreSQLDsn, frm.cmbDestDSN.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub ChoosingADsn_FillsItsCredentials_ConnectsToItsTables_AndShowsTheConnectionString()
        ' The table is recreated first so the connect at cmdConnectSrcDB has a known table name to
        ' find in cmbAccessTables.
        ExecuteOn(PostgreSQLDsn, "DROP TABLE IF EXISTS dsn_probe", "CREATE TABLE dsn_probe (id INTEGER)")
        Dim frm As frmDBConverter = StartMainForm()

        frm.cmbSrcDBtype.SelectedItem = "PostgreSQL"
        ' Choosing the DSN fills all six source fields at once, which the next assertion compares
        ' as one array: the DSN's driver, server, database, user and password.
        frm.cmbSrcDSN.SelectedItem = PostgreSQLDsn
        Assert.Equal({PostgreSQLDsn, "PostgreSQL Unicode", "localhost", TestDatabase, "valdafen", "valdafen"},
                     {frm.txtDsnSource.Text, frm.txtDriverSource.Text, frm.txtServerNameSource.Text, frm.txtDatabaseSource.Text, frm.txtUsernameSource.Text, frm.txtPasswordSource.Text})
        frm.cmdConnectSrcDB.PerformClick()
        Assert.Contains("dsn_probe", frm.cmbAccessTables.Items.Cast(Of String))

        ' Button.PerformClick does nothing on a control that cannot be selected, and a hidden
        ' button cannot be, so it is made visible first.
        frm.btnDSNcredentials.Visible = True ' as the π picture's click leaves it
        frm.btnDSNcredentials.PerformClick()
        frm.btnConnectStringSrc.PerformClick()
        ' The expected string holds the DSN, user, password and database as Initial Catalog, but
        ' neither the driver nor the server shown in the fields above.
        Assert.Equal("Data Source=valdaFen_PG;User ID=valdafen;Password=valdafen;Initial Catalog=valdafen_test", frm.lblConnectStringSrc.Text)
    End Sub

    <Fact>
    Public Sub SavedCredentials_ComeBackAfterARestart_InsteadOfTheDsnsOwn()
        Dim frm As frmDBConverter = StartMainForm()
        frm.cmbDestDSN.SelectedItem = MariaDBDsn
        frm.txtUsernameDestination.Text = "dsn_user"
        frm.txtPasswordDestination.Text = "dsn_secret"
        frm.tabDBconnect.SelectedTab = frm.tabDBconfig
        ' btnSave writes the destination DSN's typed user and password into the settings that the
        ' restart below reads.
        frm.btnSave.PerformClick()
        CloseMainForm()

        ' With keepSettings the restart keeps the saved settings, so choosing the DSN again must
        ' bring back the saved user and password, while the driver still comes from the DSN
        ' itself.
        frm = StartMainForm(keepSettings:=True)
        frm.cmbDestDSN.SelectedItem = MariaDBDsn
        Assert.Equal({"MariaDB Unicode", "dsn_user", "dsn_secret"}, {frm.txtDriverDestination.Text, frm.txtUsernameDestination.Text, frm.txtPasswordDestination.Text})
    End Sub

End Class
