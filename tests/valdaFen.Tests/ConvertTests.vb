''' <summary>
''' Converting through btnStart as a user does: each action, and a table copied into each
''' destination type that runs here; unlicensed, so one table and one row.
''' </summary>
Public Class ConvertTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainForm()
    End Sub

    ''' <summary>
    ''' conv_kinds (the first row with a NULL timestamp, the second with a NULL text) and conv_more,
    ''' in PostgreSQL's schema conv_schema, so that copying to PostgreSQL goes to another schema.
    ''' </summary>
    Private Shared Sub MakeSource(ByVal dbType As String, ByVal dsn As String)
        Dim prefix As String = If(dbType = "PostgreSQL", "conv_schema.", "")
        Dim timestamp As String = If(dbType = "MariaDB", "DATETIME NULL", "TIMESTAMP NULL")
        If prefix <> "" Then ExecuteOn(dsn, "CREATE SCHEMA IF NOT EXISTS conv_schema")
        ExecuteOn(dsn, "DROP TABLE IF EXISTS " & prefix & "conv_kinds", "DROP TABLE IF EXISTS " & prefix & "conv_more",
                  "CREATE TABLE " & prefix & "conv_kinds (name VARCHAR(40), qty INTEGER, price DECIMAL(10,2), made " & timestamp & ", gone " & timestamp & ", ok BOOLEAN, note TEXT)",
                  "INSERT INTO " & prefix & "conv_kinds VALUES ('apple', 3, 1.25, '2024-01-15 13:05:00', NULL, " & If(dbType = "PostgreSQL", "TRUE", "1") & ", 'red')",
                  "INSERT INTO " & prefix & "conv_kinds VALUES ('pear', 7, 2.50, '2023-12-31 23:59:59', '2024-02-01 08:00:00', " & If(dbType = "PostgreSQL", "FALSE", "0") & ", NULL)",
                  "CREATE TABLE " & prefix & "conv_more (id INTEGER)", "INSERT INTO " & prefix & "conv_more VALUES (1)")
    End Sub

    Private Shared Function StartConnected(ByVal srcType As String, ByVal srcDsn As String, ByVal destType As String, ByVal destDsn As String) As frmDBConverter
        MakeSource(srcType, srcDsn)
        ExecuteOn(destDsn, "DROP TABLE IF EXISTS conv_kinds")
        Dim frm As frmDBConverter = StartMainForm()
        If srcType = "PostgreSQL" Then frm.txtExistingDBnameSource.Text = "conv_schema"
        ConnectSource(frm, srcType, srcDsn)
        ConnectDestination(frm, destType, destDsn)
        frm.cmbAccessTables.Text = "conv_kinds"
        Return frm
    End Function

    Private Shared Sub Start(ByVal frm As frmDBConverter, ByVal action As RadioButton)
        action.Checked = True
        Assert.Empty(MessageBoxesOf(Sub() frm.btnStart.PerformClick()))
        Assert.Equal("Aktion beendet.", frm.StatusBar1.Panels(2).Text)
        Assert.True(frm.imgTLgreen.Visible)
    End Sub

    ''' <summary>
    ''' btnStart's action 3 (copy a row) on the second row of the source grid.
    ''' </summary>
    Private Shared Sub CopyTheSecondRow(ByVal frm As frmDBConverter)
        frm.gridData.CurrentRowIndex = 1
        Start(frm, frm.rdoDbAction_3)
    End Sub

    ''' <summary>
    ''' MS Access as the destination, through the second SQLite DSN typed as its database name (README).
    ''' </summary>
    Private Shared Sub ConnectMSAccessDestination(ByVal frm As frmDBConverter)
        frm.cmbDestDBtype.Text = "MS Access"
        frm.txtDatabaseDestination.Text = "valdaFen_SQLite_new"
        frm.cmdConnectDestDB.PerformClick()
    End Sub

    ''' <summary>
    ''' The main window with both sides connected (MS Access through the second SQLite DSN) and the
    ''' table chosen on the left; the destination's table of that name is dropped first.
    ''' </summary>
    Private Shared Function StartWithTable(ByVal srcType As String, ByVal srcDsn As String, ByVal destType As String, ByVal destDsn As String, ByVal table As String) As frmDBConverter
        ExecuteOn(destDsn, "DROP TABLE IF EXISTS " & table)
        Dim frm As frmDBConverter = StartMainForm()
        ConnectSource(frm, srcType, srcDsn)
        If destType = "MS Access" Then ConnectMSAccessDestination(frm) Else ConnectDestination(frm, destType, destDsn)
        frm.cmbAccessTables.Text = table
        Return frm
    End Function

    ''' <summary>
    ''' Rows as RowsOf reads them, a CHAR column's padding cut.
    ''' </summary>
    Private Shared Function Rows(ByVal dsn As String, ByVal sql As String) As IEnumerable(Of String)
        Return RowsOf(dsn, sql).Select(Function(row) String.Join("|", row.Split("|"c).Select(Function(value) value.TrimEnd)))
    End Function

    <Theory>
    <InlineData("PostgreSQL", PostgreSQLDsn, "MariaDB", MariaDBDsn, "apple|3|1.25|01/15/2024 13:05:00||1|red")>
    <InlineData("MariaDB", MariaDBDsn, "PostgreSQL", PostgreSQLDsn, "apple|3|1.25|01/15/2024 13:05:00||1|red")>
    <InlineData("PostgreSQL", PostgreSQLDsn, "SQLite", SQLiteDsn, "apple|3|1.25|2024-01-15 13:05:00||True|red")>
    <InlineData("SQLite", SQLiteDsn, "MySQL", MariaDBDsn, "apple|3|1.25|01/15/2024 13:05:00||1|red")>
    <InlineData("PostgreSQL", PostgreSQLDsn, "PostgreSQL", PostgreSQLDsn, "apple|3|1.25|01/15/2024 13:05:00||True|red")>
    Public Sub CopyTable_CreatesItAndCopiesTheFirstRow(ByVal srcType As String, ByVal srcDsn As String, ByVal destType As String, ByVal destDsn As String, ByVal row As String)
        Dim frm As frmDBConverter = StartConnected(srcType, srcDsn, destType, destDsn)

        Start(frm, frm.rdoDbAction_0)
        Assert.Equal({row}, Rows(destDsn, "SELECT * FROM conv_kinds"))
        Assert.Equal({"1"}, RowsOf(destDsn, "SELECT COUNT(*) FROM conv_kinds WHERE gone IS NULL"))
    End Sub

    ''' <summary>
    ''' Copying a table, then its second row shown in the grid, where numbers are written with a
    ''' decimal comma (de-DE): NULLs arrive as NULL, whatever the column's type, a decimal number
    ''' arrives as its value, and text with a comma, an apostrophe and a backslash arrives as it is.
    ''' </summary>
    <Theory>
    <InlineData("PostgreSQL", PostgreSQLDsn, "MariaDB", MariaDBDsn)>
    <InlineData("PostgreSQL", PostgreSQLDsn, "MySQL", MariaDBDsn)>
    <InlineData("PostgreSQL", PostgreSQLDsn, "SQLite", SQLiteDsn)>
    <InlineData("PostgreSQL", PostgreSQLDsn, "MS Access", "valdaFen_SQLite_new")>
    <InlineData("SQLite", SQLiteDsn, "PostgreSQL", PostgreSQLDsn)>
    Public Sub CopyTableThenARow_NullsStayNull_AndTextArrivesAsItIs(ByVal srcType As String, ByVal srcDsn As String, ByVal destType As String, ByVal destDsn As String)
        ExecuteOn(srcDsn, "DROP TABLE IF EXISTS conv_text", "CREATE TABLE conv_text (id INTEGER, price DECIMAL(10,2), ok BOOLEAN, note VARCHAR(40), memo VARCHAR(40), amount DECIMAL(10,2))",
                  "INSERT INTO conv_text VALUES (1, NULL, NULL, NULL, 'a, O''Neil C:\x', 2.75)", "INSERT INTO conv_text VALUES (2, NULL, NULL, NULL, 'b, Bonn''s C:\y', 2.75)")
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim frm As frmDBConverter = StartWithTable(srcType, srcDsn, destType, destDsn, "conv_text")

            Start(frm, frm.rdoDbAction_0)
            CopyTheSecondRow(frm)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal({"1|a, O'Neil C:\x", "2|b, Bonn's C:\y"}, RowsOf(destDsn, "SELECT id, memo FROM conv_text ORDER BY id"))
        Assert.Equal({"2"}, RowsOf(destDsn, "SELECT COUNT(*) FROM conv_text WHERE price IS NULL AND ok IS NULL AND note IS NULL"))
        Assert.Equal({"2"}, RowsOf(destDsn, "SELECT COUNT(*) FROM conv_text WHERE amount = '2.75'"))
    End Sub

    ''' <summary>
    ''' "Zeitstempel als Text" on: a text that reads as a date is converted in its row only, so the
    ''' next row's plain text, copied from the grid, arrives as it is.
    ''' </summary>
    <Theory>
    <InlineData("PostgreSQL", PostgreSQLDsn, "MariaDB", MariaDBDsn)>
    <InlineData("PostgreSQL", PostgreSQLDsn, "SQLite", SQLiteDsn)>
    <InlineData("SQLite", SQLiteDsn, "PostgreSQL", PostgreSQLDsn)>
    Public Sub CopyTableThenARow_WithTimestampsAsText_TheNextRowsTextStaysText(ByVal srcType As String, ByVal srcDsn As String, ByVal destType As String, ByVal destDsn As String)
        ExecuteOn(srcDsn, "DROP TABLE IF EXISTS conv_stamps", "CREATE TABLE conv_stamps (id INTEGER, note VARCHAR(20))",
                  "INSERT INTO conv_stamps VALUES (1, '2024-01-05')", "INSERT INTO conv_stamps VALUES (2, 'hello')")
        Dim frm As frmDBConverter = StartWithTable(srcType, srcDsn, destType, destDsn, "conv_stamps")
        frm.chkChangeTimestamp2TextColumnFormat.Checked = True

        Start(frm, frm.rdoDbAction_0)
        CopyTheSecondRow(frm)
        Assert.Equal({"1|2024-01-05 00:00:00", "2|hello"}, RowsOf(destDsn, "SELECT id, note FROM conv_stamps ORDER BY id"))
    End Sub

    ''' <summary>
    ''' Simulated copies of a table, then of its second row, into MS SQL Server and Oracle, whose
    ''' engines can't be had here (a MariaDB DSN stands in, and the statements are only logged): an
    ''' indexed text column is made VARCHAR(255) with the program's note, a GUID CHAR(38), and the
    ''' values go in as the destination reads them.
    ''' </summary>
    <Theory>
    <InlineData("MS SQL Server", "Create Table valdafen_test.dbo.[conv_sim] ([id] INT, [ok] BIT, [g] CHAR(38), [memo] VARCHAR(255));",
                "values ('1',NULL,'{A0EEBC99-9C0B-4EF8-BB6D-6BB9BD380A11}','a, O''Neil C:\x');|values ('2','True',NULL,NULL);")>
    <InlineData("Oracle", "Create Table VALDAFEN.""conv_sim"" (""id"" INT, ""ok"" NUMBER(1,0), ""g"" CHAR(38), ""memo"" VARCHAR(255));",
                "values ('1','','{A0EEBC99-9C0B-4EF8-BB6D-6BB9BD380A11}','a, O''Neil C:\x');|values ('2',1,'','');")>
    Public Sub SimulatedCopyTableThenARow_LogsTheStatements(ByVal destType As String, ByVal table As String, ByVal rows As String)
        ExecuteOn(PostgreSQLDsn, "DROP TABLE IF EXISTS conv_sim", "CREATE TABLE conv_sim (id INTEGER, ok BOOLEAN, g UUID, memo TEXT)", "CREATE INDEX ix_conv_sim_memo ON conv_sim (memo)",
                  "INSERT INTO conv_sim VALUES (1, NULL, 'a0eebc99-9c0b-4ef8-bb6d-6bb9bd380a11', 'a, O''Neil C:\x')", "INSERT INTO conv_sim VALUES (2, TRUE, NULL, NULL)")
        Dim frm As frmDBConverter = StartWithTable("PostgreSQL", PostgreSQLDsn, destType, MariaDBDsn, "conv_sim")
        DebugOutputOn = True
        File.Delete(DebugOutputFile)
        frm.chkSimulateConversion.Checked = True

        frm.rdoDbAction_0.Checked = True
        Dim boxes As List(Of String) = MessageBoxesOf(Sub() frm.btnStart.PerformClick())
        CopyTheSecondRow(frm)
        Dim log As String = File.ReadAllText(DebugOutputFile)
        Assert.StartsWith("Hinweis: Ein LONGTEXT/CLOB-Feld in einem Index", boxes.Single)
        Assert.Contains(table, log)
        Assert.All(rows.Split("|"c), Sub(row) Assert.Contains(row, log))
    End Sub

    ''' <summary>
    ''' A plain index on SQLite's key column, which its index list gives with the key's addendum,
    ''' simulated into MS Access and Oracle: the index names its column only.
    ''' </summary>
    <Theory>
    <InlineData("MS Access", "CREATE INDEX ix_id ON [conv_sidx] (id) WITH PRIMARY;")>
    <InlineData("Oracle", "CREATE INDEX ix_id ON ""conv_sidx"" (""id"");")>
    Public Sub SimulatedCopyTable_AnIndexOnSQLitesKey_NamesItsColumn(ByVal destType As String, ByVal index As String)
        ExecuteOn(SQLiteDsn, "DROP TABLE IF EXISTS conv_sidx", "CREATE TABLE conv_sidx (id INTEGER PRIMARY KEY, name TEXT)", "CREATE INDEX ix_conv_sidx_id ON conv_sidx (id)", "INSERT INTO conv_sidx VALUES (1, 'Anna')")
        Dim frm As frmDBConverter = StartWithTable("SQLite", SQLiteDsn, destType, If(destType = "MS Access", "valdaFen_SQLite_new", MariaDBDsn), "conv_sidx")
        DebugOutputOn = True
        File.Delete(DebugOutputFile)
        frm.chkSimulateConversion.Checked = True

        Start(frm, frm.rdoDbAction_0)
        Assert.Contains(index, File.ReadAllText(DebugOutputFile))
    End Sub

    ''' <summary>
    ''' A GUID column arrives as the GUID's text.
    ''' </summary>
    <Theory>
    <InlineData("MariaDB", MariaDBDsn)>
    <InlineData("MySQL", MariaDBDsn)>
    <InlineData("SQLite", SQLiteDsn)>
    <InlineData("MS Access", "valdaFen_SQLite_new")>
    Public Sub CopyTable_AGuidColumn_ArrivesAsItsText(ByVal destType As String, ByVal destDsn As String)
        ExecuteOn(PostgreSQLDsn, "DROP TABLE IF EXISTS conv_guid", "CREATE TABLE conv_guid (id INTEGER, g UUID)", "INSERT INTO conv_guid VALUES (1, 'a0eebc99-9c0b-4ef8-bb6d-6bb9bd380a11')")
        Dim frm As frmDBConverter = StartWithTable("PostgreSQL", PostgreSQLDsn, destType, destDsn, "conv_guid")

        Start(frm, frm.rdoDbAction_0)
        Assert.Equal({"1|{A0EEBC99-9C0B-4EF8-BB6D-6BB9BD380A11}"}, RowsOf(destDsn, "SELECT * FROM conv_guid"))
    End Sub

    ''' <summary>
    ''' "Daten löschen" chosen: the source table is emptied after a copy of all its rows, and kept
    ''' when the copy stopped after one row of two (unlicensed).
    ''' </summary>
    <Theory>
    <InlineData("MariaDB", MariaDBDsn)>
    <InlineData("MySQL", MariaDBDsn)>
    <InlineData("PostgreSQL", PostgreSQLDsn)>
    <InlineData("SQLite", SQLiteDsn)>
    <InlineData("MS Access", "valdaFen_SQLite_new")>
    Public Sub CopyTableWithDelete_EmptiesTheSourceOnlyOnceEveryRowIsCopied(ByVal destType As String, ByVal destDsn As String)
        MakeSource("PostgreSQL", PostgreSQLDsn)
        ExecuteOn(destDsn, "DROP TABLE IF EXISTS conv_kinds", "DROP TABLE IF EXISTS conv_more")
        Dim frm As frmDBConverter = StartMainForm()
        frm.txtExistingDBnameSource.Text = "conv_schema"
        ConnectSource(frm, "PostgreSQL", PostgreSQLDsn)
        If destType = "MS Access" Then ConnectMSAccessDestination(frm) Else ConnectDestination(frm, destType, destDsn)
        frm.cmbAccessTables.Text = "conv_more"
        frm.rdoDbAction_0.Checked = True
        frm.optDataDelete.Checked = True

        Start(frm, frm.rdoDbAction_0)
        Assert.Equal({"1"}, RowsOf(destDsn, "SELECT * FROM conv_more"))
        Assert.Empty(RowsOf(PostgreSQLDsn, "SELECT * FROM conv_schema.conv_more"))

        frm.cmbAccessTables.Text = "conv_kinds"
        Start(frm, frm.rdoDbAction_0)
        Assert.Single(RowsOf(destDsn, "SELECT * FROM conv_kinds"))
        Assert.Equal({"2"}, RowsOf(PostgreSQLDsn, "SELECT COUNT(*) FROM conv_schema.conv_kinds"))
    End Sub

    <Fact>
    Public Sub CopyTableUnderANewName_CopiesIntoTheNewTable()
        ExecuteOn(MariaDBDsn, "DROP TABLE IF EXISTS conv_kinds_new")
        Dim frm As frmDBConverter = StartConnected("PostgreSQL", PostgreSQLDsn, "MariaDB", MariaDBDsn)
        frm.rdoDbAction_0.Checked = True
        frm.txtNewTableDestination.Text = "conv_kinds_new"

        Start(frm, frm.rdoDbAction_0)
        Assert.Equal({"apple"}, RowsOf(MariaDBDsn, "SELECT name FROM conv_kinds_new"))
    End Sub

    <Fact>
    Public Sub StructureThenContentThenTheRowShown_FillTheTable()
        Dim frm As frmDBConverter = StartConnected("PostgreSQL", PostgreSQLDsn, "MariaDB", MariaDBDsn)

        Start(frm, frm.rdoDbAction_1)
        Assert.Equal({"varchar", "int", "double", "datetime", "datetime", "tinyint", "longtext"},
                     RowsOf(MariaDBDsn, "SELECT DATA_TYPE FROM information_schema.columns WHERE table_schema = 'valdafen_test' AND table_name = 'conv_kinds' ORDER BY ORDINAL_POSITION"))
        Assert.Empty(RowsOf(MariaDBDsn, "SELECT * FROM conv_kinds"))

        Start(frm, frm.rdoDbAction_2)
        Assert.Equal({"apple|3|1.25|01/15/2024 13:05:00||1|red"}, RowsOf(MariaDBDsn, "SELECT * FROM conv_kinds"))

        CopyTheSecondRow(frm)
        Assert.False(frm.optDataDelete.Enabled)
        Assert.Equal("pear|7|2.5|12/31/2023 23:59:59|02/01/2024 08:00:00|0|", RowsOf(MariaDBDsn, "SELECT * FROM conv_kinds WHERE qty = 7").Single)
    End Sub

    ''' <summary>
    ''' MS Access on both sides, each through a DSN typed as its database name (README): each side
    ''' finds its own date formats, so the date arrives with the row.
    ''' </summary>
    <Fact>
    Public Sub CopyTable_FromMSAccessIntoMSAccess_CopiesTheDate()
        ExecuteOn(SQLiteDsn, "DROP TABLE IF EXISTS conv_dates", "CREATE TABLE conv_dates (id INTEGER PRIMARY KEY, seit DATETIME)", "INSERT INTO conv_dates VALUES (1, '2024-01-13 14:05:06')")
        ExecuteOn("valdaFen_SQLite_new", "DROP TABLE IF EXISTS conv_dates")
        Dim frm As frmDBConverter = StartMainForm()
        frm.cmbSrcDBtype.Text = "MS Access"
        frm.txtDatabaseSource.Text = SQLiteDsn
        frm.cmdConnectSrcDB.PerformClick()
        ConnectMSAccessDestination(frm)
        frm.cmbAccessTables.Text = "conv_dates"

        Start(frm, frm.rdoDbAction_0)
        Assert.Equal({"1|01/13/2024 14:05:06"}, RowsOf("valdaFen_SQLite_new", "SELECT * FROM conv_dates"))
    End Sub

    ''' <summary>
    ''' A unique index of a SQLite table that is not its key, copied with "Index erstellen" into MS
    ''' Access (a DSN typed as its database name): the index arrives unique on its column, with the row.
    ''' </summary>
    <Fact>
    Public Sub CopyTable_AUniqueIndexFromSQLiteIntoMSAccess_Arrives()
        ExecuteOn(SQLiteDsn, "DROP TABLE IF EXISTS conv_unique", "CREATE TABLE conv_unique (id INTEGER PRIMARY KEY, code VARCHAR(10))",
                  "CREATE UNIQUE INDEX ix_conv_unique_code ON conv_unique (code)", "INSERT INTO conv_unique VALUES (1, 'A1')")
        ExecuteOn("valdaFen_SQLite_new", "DROP TABLE IF EXISTS conv_unique")
        Dim frm As frmDBConverter = StartMainForm()
        ConnectSource(frm, "SQLite", SQLiteDsn)
        ConnectMSAccessDestination(frm)
        frm.cmbAccessTables.Text = "conv_unique"

        Start(frm, frm.rdoDbAction_0)
        Assert.Equal({"CREATE UNIQUE INDEX ix_code ON [conv_unique] (code)"}, RowsOf("valdaFen_SQLite_new", "SELECT sql FROM sqlite_master WHERE type = 'index' AND tbl_name = 'conv_unique'"))
        Assert.Equal({"1|A1"}, RowsOf("valdaFen_SQLite_new", "SELECT * FROM conv_unique"))
    End Sub

    ''' <summary>
    ''' A destination table of the source's type, with another index, looked at before the copy with
    ''' "Index erstellen": the source table's own index arrives on the new table, with its row.
    ''' </summary>
    <Fact>
    Public Sub CopyTable_AfterADestinationTableWasShown_TheSourcesIndexArrives()
        ExecuteOn(MariaDBDsn, "DROP TABLE IF EXISTS conv_src", "DROP TABLE IF EXISTS conv_src_copy", "DROP TABLE IF EXISTS conv_other",
                  "CREATE TABLE conv_src (id INTEGER, name VARCHAR(20), INDEX ix_conv_src_name (name))", "INSERT INTO conv_src VALUES (1, 'Anna')",
                  "CREATE TABLE conv_other (q INTEGER, INDEX ix_conv_other_q (q))")
        Dim frm As frmDBConverter = StartMainForm()
        ConnectSource(frm, "MariaDB", MariaDBDsn)
        ConnectDestination(frm, "MariaDB", MariaDBDsn)
        frm.cmbAccessTables.Text = "conv_src"
        frm.cmbMySQLTables.Text = "conv_other"
        frm.rdoDbAction_0.Checked = True
        frm.txtNewTableDestination.Text = "conv_src_copy"

        Start(frm, frm.rdoDbAction_0)
        Assert.Equal({"ix_conv_src_name:name"}, RowsOf(MariaDBDsn, "SELECT CONCAT(INDEX_NAME, ':', COLUMN_NAME) FROM information_schema.statistics WHERE table_schema = 'valdafen_test' AND table_name = 'conv_src_copy'"))
        Assert.Equal({"1|Anna"}, RowsOf(MariaDBDsn, "SELECT * FROM conv_src_copy"))
    End Sub

    ''' <summary>
    ''' "Index erstellen" ticked again on a source table without indexes, which unticked it: the table
    ''' and its row arrive as with the box unticked.
    ''' </summary>
    <Fact>
    Public Sub CopyTable_WithIndexErstellenTickedOnATableWithoutIndexes_CopiesTheTable()
        Dim frm As frmDBConverter = StartConnected("PostgreSQL", PostgreSQLDsn, "MariaDB", MariaDBDsn)
        Assert.False(frm.chkCreateIndexMySQL.Checked)
        frm.chkCreateIndexMySQL.Checked = True

        Start(frm, frm.rdoDbAction_0)
        Assert.Equal({"apple"}, RowsOf(MariaDBDsn, "SELECT name FROM conv_kinds"))
    End Sub

    ''' <summary>
    ''' A key on a column whose name has a space, copied into SQLite: the key names the column as the
    ''' table does.
    ''' </summary>
    <Fact>
    Public Sub CopyTable_AKeyOnAColumnWithASpace_IntoSQLite_KeepsTheKey()
        ExecuteOn(MariaDBDsn, "DROP TABLE IF EXISTS conv_pk", "CREATE TABLE conv_pk (`my id` INTEGER PRIMARY KEY, name VARCHAR(10))", "INSERT INTO conv_pk VALUES (1, 'Anna')")
        Dim frm As frmDBConverter = StartWithTable("MariaDB", MariaDBDsn, "SQLite", SQLiteDsn, "conv_pk")
        frm.chkCreateIndexMySQL.Checked = False

        Start(frm, frm.rdoDbAction_0)
        Assert.Equal({"my_id"}, RowsOf(SQLiteDsn, "SELECT name FROM pragma_table_info('conv_pk') WHERE pk = 1"))
        Assert.Equal({"1|Anna"}, RowsOf(SQLiteDsn, "SELECT * FROM conv_pk"))
    End Sub

    <Theory>
    <InlineData("MariaDB", MariaDBDsn, "DROP DATABASE IF EXISTS conv_newdb", "SHOW TABLES FROM conv_newdb")>
    <InlineData("PostgreSQL", PostgreSQLDsn, "DROP SCHEMA IF EXISTS conv_newdb CASCADE", "SELECT table_name FROM information_schema.tables WHERE table_schema = 'conv_newdb'")>
    Public Sub CopyDatabase_MakesTheNewDatabaseOrSchema_AndCopiesTheFirstTable(ByVal destType As String, ByVal destDsn As String, ByVal drop As String, ByVal tables As String)
        ExecuteOn(destDsn, drop)
        Dim frm As frmDBConverter = StartConnected("PostgreSQL", PostgreSQLDsn, destType, destDsn)
        frm.txtNewDBnameDestination.Text = "conv_newdb"

        Start(frm, frm.rdoDbAction_4)
        Assert.Equal({"conv_kinds"}, RowsOf(destDsn, tables))
        Assert.Equal(1, RowsOf(destDsn, "SELECT * FROM conv_newdb.conv_kinds").Count)
    End Sub

    ''' <summary>
    ''' "DB kopieren" into SQLite with "Erstellen" and a new DSN: the tables land in the new DSN's
    ''' file, though the connected DSN's file is named, as the DSN-Credentials tab fills it in.
    ''' </summary>
    <Fact>
    Public Sub CopyDatabase_IntoANewSQLiteDsn_FillsItsFile()
        MakeSource("PostgreSQL", PostgreSQLDsn)
        ExecuteOn(SQLiteDsn, "DROP TABLE IF EXISTS conv_kinds")
        ExecuteOn("valdaFen_SQLite_new", "DROP TABLE IF EXISTS conv_kinds")
        Dim frm As frmDBConverter = StartMainForm()
        frm.txtExistingDBnameSource.Text = "conv_schema"
        ConnectSource(frm, "PostgreSQL", PostgreSQLDsn)
        frm.cmbDestDBtype.SelectedItem = "SQLite"
        frm.cmbDestDSN.SelectedItem = SQLiteDsn
        frm.cmdConnectDestDB.PerformClick()
        frm.cmbAccessTables.Text = "conv_kinds"
        frm.txtNewDBnameDestination.Text = "/tmp/valdafen_new.sqlite"
        frm.txtNewDsnNameDestination.Text = "valdaFen_SQLite_new"

        Start(frm, frm.rdoDbAction_4)
        Assert.Single(RowsOf("valdaFen_SQLite_new", "SELECT * FROM conv_kinds"))
        Assert.Empty(RowsOf(SQLiteDsn, "SELECT name FROM sqlite_master WHERE name = 'conv_kinds'"))
    End Sub

    <Fact>
    Public Sub SimulatingTheCopyIntoANewDatabase_ChangesNothing_StaysConnected_AndLogsTheStatements_ThenARunGoesIntoTheConnectedOne()
        ExecuteOn(MariaDBDsn, "DROP DATABASE IF EXISTS conv_newdb")
        Dim frm As frmDBConverter = StartConnected("PostgreSQL", PostgreSQLDsn, "MariaDB", MariaDBDsn)
        DebugOutputOn = True
        File.Delete(DebugOutputFile)
        frm.chkSimulateConversion.Checked = True
        frm.txtNewDBnameDestination.Text = "conv_newdb"

        Start(frm, frm.rdoDbAction_4)
        Assert.Empty(RowsOf(MariaDBDsn, "SHOW DATABASES LIKE 'conv_newdb'"))
        Assert.True(frm.cmdDisconnectDestDB.Enabled)
        Assert.Contains("Insert into conv_newdb.`conv_kinds`", File.ReadAllText(DebugOutputFile))

        frm.chkSimulateConversion.Checked = False
        Start(frm, frm.rdoDbAction_0)
        Assert.Single(RowsOf(MariaDBDsn, "SELECT * FROM valdafen_test.conv_kinds"))
    End Sub

    ''' <summary>
    ''' A table with a primary key (in SQLite with the unique index through which its index list
    ''' finds it), a second index and seven more on two columns, more index rows than each list's
    ''' query has columns, copied with "Index erstellen": each arrives on its columns.
    ''' </summary>
    <Theory>
    <InlineData("PostgreSQL", PostgreSQLDsn, "MariaDB", MariaDBDsn, "SELECT CONCAT(INDEX_NAME, ':', NON_UNIQUE, ':', COLUMN_NAME) FROM information_schema.statistics WHERE table_schema = 'valdafen_test' AND table_name = 'conv_keys' ORDER BY 1", "conv_keys_pkey:1:id ix_conv_keys_name:1:name")>
    <InlineData("MariaDB", MariaDBDsn, "PostgreSQL", PostgreSQLDsn, "SELECT indexdef FROM pg_indexes WHERE tablename = 'conv_keys' ORDER BY 1",
                "CREATE INDEX ix_conv_keys_name_conv_keys ON public.conv_keys USING btree (name) CREATE UNIQUE INDEX ""PK_conv_keys_conv_keys"" ON public.conv_keys USING btree (id)")>
    <InlineData("SQLite", SQLiteDsn, "MariaDB", MariaDBDsn, "SELECT CONCAT(INDEX_NAME, ':', NON_UNIQUE, ':', COLUMN_NAME) FROM information_schema.statistics WHERE table_schema = 'valdafen_test' AND table_name = 'conv_keys' ORDER BY 1", "ix_id:0:id ix_name:1:name PRIMARY:0:id")>
    Public Sub CopyTable_WithIndexes_TheyArriveOnTheirColumns(ByVal srcType As String, ByVal srcDsn As String, ByVal destType As String, ByVal destDsn As String, ByVal indexes As String, ByVal expected As String)
        ExecuteOn(srcDsn, "DROP TABLE IF EXISTS conv_keys", "CREATE TABLE conv_keys (id INTEGER PRIMARY KEY, name VARCHAR(40))",
                  If(srcType = "SQLite", "CREATE UNIQUE INDEX ix_conv_keys_id ON conv_keys (id)", "SELECT 1"), "CREATE INDEX ix_conv_keys_name ON conv_keys (name)", "INSERT INTO conv_keys VALUES (1, 'Anna')")
        ExecuteOn(srcDsn, Enumerable.Range(1, 7).Select(Function(n) $"CREATE INDEX ix_more{n} ON conv_keys (name, id)").ToArray)
        ExecuteOn(destDsn, "DROP TABLE IF EXISTS conv_keys")
        Dim frm As frmDBConverter = StartMainForm()
        ConnectSource(frm, srcType, srcDsn)
        ConnectDestination(frm, destType, destDsn)
        frm.cmbAccessTables.Text = "conv_keys"

        Start(frm, frm.rdoDbAction_0)
        Dim arrived As List(Of String) = RowsOf(destDsn, indexes)
        Assert.Equal(expected, String.Join(" ", arrived.Where(Function(index) Not index.Contains("ix_more"))))
        For n As Integer = 1 To 7
            Assert.Equal(If(destType = "PostgreSQL", 1, 2), arrived.Where(Function(index) index.Contains($"ix_more{n}")).Count)
        Next
        Assert.Equal({"1|Anna"}, RowsOf(destDsn, "SELECT * FROM conv_keys"))
    End Sub

    ''' <summary>
    ''' A key on two columns, and an index beside those SQLite makes itself (with no sql), copied into
    ''' PostgreSQL with "Index erstellen": the key arrives on both columns, the index after SQLite's own.
    ''' </summary>
    <Theory>
    <InlineData("MariaDB", MariaDBDsn, "CREATE TABLE conv_pair (a INTEGER, b INTEGER, PRIMARY KEY (a,b))", "CREATE UNIQUE INDEX ""PK_conv_pair_conv_pair"" ON public.conv_pair USING btree (a, b)")>
    <InlineData("SQLite", SQLiteDsn, "CREATE TABLE conv_pair (a VARCHAR(10) PRIMARY KEY, b TEXT UNIQUE, c TEXT)|CREATE INDEX ix_c ON conv_pair (c)", "CREATE INDEX ix_c_conv_pair ON public.conv_pair USING btree (c)")>
    Public Sub CopyTable_AKeyOnTwoColumns_AndAnIndexBesideSQLitesOwn_Arrive(ByVal srcType As String, ByVal srcDsn As String, ByVal statements As String, ByVal expected As String)
        ExecuteOn(srcDsn, "DROP TABLE IF EXISTS conv_pair")
        ExecuteOn(srcDsn, statements.Split("|"c))
        ExecuteOn(PostgreSQLDsn, "DROP TABLE IF EXISTS conv_pair")
        Dim frm As frmDBConverter = StartMainForm()
        ConnectSource(frm, srcType, srcDsn)
        ConnectDestination(frm, "PostgreSQL", PostgreSQLDsn)
        frm.cmbAccessTables.Text = "conv_pair"

        Start(frm, frm.rdoDbAction_0)
        Assert.Equal(expected, String.Join(" ", RowsOf(PostgreSQLDsn, "SELECT indexdef FROM pg_indexes WHERE tablename = 'conv_pair' ORDER BY 1")))
    End Sub

    <Fact>
    Public Sub IsValidDateExact_AValueThatIsNoDate_LeavesTheThreadsCulture()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        SourceCultureName = "en-US"
        TargetCultureName = "de-DE"
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        Try
            Assert.False(IsValidDateExact("no date"))
            Assert.Equal("fr-FR", Threading.Thread.CurrentThread.CurrentCulture.Name)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

End Class
