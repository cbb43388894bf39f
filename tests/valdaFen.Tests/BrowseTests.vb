''' <summary>
''' Browsing a table (columns, types, lengths, counts, rows) and running a typed statement, on both
''' sides, through the handlers.
''' </summary>
Public Class BrowseTests
    Implements IDisposable

    ''' <summary>
    ''' Each test starts its own main form, and xUnit disposes the class instance after every test,
    ''' so closing it here keeps one test's window from reaching the next.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainForm()
    End Sub

    ''' <summary>
    ''' Both tables are dropped and rebuilt, so every run starts from the same two rows. A boolType
    ''' of BOOLEAN gets TRUE/FALSE literals and any other type gets 1/0. The pear row puts NULLs in
    ''' a text column and in the timestamp column.
    ''' </summary>
    Private Shared Sub MakeTable(ByVal dsn As String, ByVal boolType As String, ByVal timestampType As String)
        ExecuteOn(dsn, "DROP TABLE IF EXISTS browse_kinds", "DROP TABLE IF EXISTS browse_empty",
                  "CREATE TABLE browse_kinds (name VARCHAR(40), note TEXT, qty INTEGER, price DECIMAL(10,2), made " & timestampType & ", ok " & boolType & ")",
                  "INSERT INTO browse_kinds VALUES ('apple', 'red', 3, 1.25, '2024-01-15 13:05:00', " & If(boolType = "BOOLEAN", "TRUE", "1") & ")",
                  "INSERT INTO browse_kinds VALUES ('pear', NULL, 7, 2.50, NULL, " & If(boolType = "BOOLEAN", "FALSE", "0") & ")",
                  "CREATE TABLE browse_empty (id INTEGER)")
    End Sub

    ''' <summary>
    ''' DirectCast throws if the grid is bound to anything other than a DataTable.
    ''' </summary>
    Private Shared Function RowsShown(ByVal grid As DataGrid) As DataTable
        Return DirectCast(grid.DataSource, DataTable)
    End Function

    ''' <summary>
    ''' The MySQL case uses the MariaDB server under the other type name. The expected codes differ
    ''' in two places: SQLite's price gives 202 where the others give 131, and the ok column gives
    ''' 17 for MariaDB/MySQL and 11 for the other two.
    ''' </summary>
    <Theory>
    <InlineData("PostgreSQL", PostgreSQLDsn, "BOOLEAN", "TIMESTAMP", "202|203|3|131|135|11")>
    <InlineData("MariaDB", MariaDBDsn, "BOOLEAN", "DATETIME", "202|203|3|131|135|17")>
    <InlineData("MySQL", MariaDBDsn, "BOOLEAN", "DATETIME", "202|203|3|131|135|17")>
    <InlineData("SQLite", SQLiteDsn, "BOOLEAN", "TIMESTAMP", "202|203|3|202|135|11")>
    Public Sub ChoosingASourceTable_ShowsItsColumnsTypesCountsAndRows(ByVal dbType As String, ByVal dsn As String, ByVal boolType As String, ByVal timestampType As String, ByVal typeCodes As String)
        MakeTable(dsn, boolType, timestampType)
        Dim frm As frmDBConverter = StartMainForm()
        ConnectSource(frm, dbType, dsn)

        ' Setting Text runs the form's handlers at once, so the column list, labels and grid are
        ' already filled when the asserts below run.
        frm.cmbAccessTables.Text = "browse_kinds"
        Assert.Equal({"name", "note", "qty", "price", "made", "ok"}, frm.lstAccessTable.Items.Cast(Of String))
        ' TypeAccess holds one entry more than the six columns; the entries after the first must
        ' match typeCodes in column order.
        Assert.Equal(typeCodes, String.Join("|", TypeAccess.Skip(1)))
        Assert.Equal("2", frm.lblRecordCountAccess.Text)
        Assert.Equal("6", frm.lblColumnAccess.Text)
        Assert.Equal("apple", RowsShown(frm.gridData).Rows(0)("name"))
        ' Choosing a table selects its first column, so the type and the length 40 from
        ' VARCHAR(40) show without a click.
        Assert.Equal("name", frm.lstAccessTable.Text)
        Assert.Equal("Text", frm.txtFieldTypeAccess.Text)
        Assert.Equal("40", frm.txtFieldLengthAccess.Text)
        ' Index 2 is qty, declared INTEGER.
        frm.lstAccessTable.SelectedIndex = 2
        Assert.Equal("Long Integer", frm.txtFieldTypeAccess.Text)

        frm.cmbAccessTables.Text = "browse_empty"
        Assert.Equal({"id"}, frm.lstAccessTable.Items.Cast(Of String))
        Assert.Equal("0", frm.lblRecordCountAccess.Text)
    End Sub

    <Fact>
    Public Sub ATypedStatement_ShowsJustItsRows_AndAWrongOneTheProgramsMessage()
        MakeTable(MariaDBDsn, "BOOLEAN", "DATETIME")
        Dim frm As frmDBConverter = StartMainForm()
        ConnectDestination(frm, "MariaDB", MariaDBDsn)

        ' The destination side uses the MySQL-named controls, here with MariaDB as the type.
        frm.cmbMySQLTables.Text = "browse_kinds"
        Assert.Equal("Text", frm.txtFieldTypeMySQL.Text)
        frm.txtSQLMysql.Text = "SELECT name, qty FROM browse_kinds WHERE qty > 5"
        frm.cmdExecuteMySQL.PerformClick()
        ' Only pear passes qty > 5 (apple has 3, pear has 7), so exactly one row "pear|7" is
        ' shown.
        Assert.Equal("pear|7", String.Join("|", RowsShown(frm.gridDataMySQL).Rows(0).ItemArray))
        Assert.Equal("1", frm.lblRecordCountMySQL.Text)

        ' The column does not exist. The error must come back as exactly one message box, and
        ' Single fails on zero or on several.
        frm.txtSQLMysql.Text = "SELECT nothing FROM browse_kinds"
        Dim boxes As List(Of String) = MessageBoxesOf(Sub() frm.cmdExecuteMySQL.PerformClick())
        Assert.StartsWith("Fehler beim Lesen der Quelldaten", boxes.Single)
    End Sub

    ''' <summary>
    ''' Presses, in the focused grid, the keys Mono's DataGrid scrolls on; Tab last, which leaves it.
    ''' </summary>
    Private Shared Sub PressTheScrollingKeys(ByVal frm As frmDBConverter, ByVal grid As DataGrid)
        For Each key As Keys In {Keys.PageDown, Keys.PageUp, Keys.End, Keys.Home, Keys.Right, Keys.Tab}
            ' &H100 is the Win32 WM_KEYDOWN message, and its wParam carries the key code.
            Dim msg As Message = Message.Create(grid.Handle, &H100, New IntPtr(key), IntPtr.Zero)
            grid.PreProcessMessage(msg)
        Next
        ' Tab comes last in the list, so the grid must have given up the focus by now.
        Assert.NotSame(grid, frm.ActiveControl)
    End Sub

    ''' <summary>
    ''' Keys are pressed first on a grid that has not been filled yet, then on one bound to an empty
    ''' result (WHERE 1=0). After that, two rows are loaded so that row index 1, the last row, can
    ''' be selected.
    ''' </summary>
    <Fact>
    Public Sub AGridWithNoRows_TakesAndLosesTheFocus()
        MakeTable(MariaDBDsn, "BOOLEAN", "DATETIME")
        Dim frm As frmDBConverter = StartMainForm()
        frm.ActiveControl = frm.gridData
        PressTheScrollingKeys(frm, frm.gridData)
        frm.ActiveControl = frm.gridDataMySQL
        ConnectSource(frm, "MariaDB", MariaDBDsn)
        frm.cmbAccessTables.Text = "browse_empty"
        frm.ActiveControl = frm.gridData
        frm.ActiveControl = frm.txtSQLAccess
        frm.txtSQLAccess.Text = "SELECT * FROM browse_kinds WHERE 1=0"
        frm.cmdExecuteAccess.PerformClick()
        frm.ActiveControl = frm.gridData
        PressTheScrollingKeys(frm, frm.gridData)

        frm.txtSQLAccess.Text = "SELECT name FROM browse_kinds"
        frm.cmdExecuteAccess.PerformClick()
        frm.ActiveControl = frm.gridData
        frm.gridData.CurrentRowIndex = 1
        Assert.Equal(1, frm.gridData.CurrentRowIndex)
    End Sub

    ''' <summary>
    ''' A BIGINT column chosen in the source's column list shows its type as Big Integer.
    ''' </summary>
    <Theory>
    <InlineData("PostgreSQL", PostgreSQLDsn)>
    <InlineData("MariaDB", MariaDBDsn)>
    <InlineData("MySQL", MariaDBDsn)>
    Public Sub ABigintColumn_ShowsBigInteger(ByVal dbType As String, ByVal dsn As String)
        ' 5000000000 is larger than the Int32 maximum of 2147483647, so only a BIGINT column holds
        ' it.
        ExecuteOn(dsn, "DROP TABLE IF EXISTS browse_bigs", "CREATE TABLE browse_bigs (id BIGINT)", "INSERT INTO browse_bigs VALUES (5000000000)")
        Dim frm As frmDBConverter = StartMainForm()
        ConnectSource(frm, dbType, dsn)

        frm.cmbAccessTables.Text = "browse_bigs"
        Assert.Equal("id", frm.lstAccessTable.Text)
        Assert.Equal("Big Integer", frm.txtFieldTypeAccess.Text)
    End Sub

    ''' <summary>
    ''' A MariaDB table chosen with a schema typed for the source (another database that holds a
    ''' table of the same name): its rows are read from that schema, as its columns are.
    ''' </summary>
    <Fact>
    Public Sub ATableOfTheTypedSchema_ShowsItsRows()
        ' The default database's browse_rows holds fig and lime, and browse_schema's holds only
        ' kiwi. A count of 1 and the value kiwi therefore show that the rows came from the typed
        ' schema.
        ExecuteOn(MariaDBDsn, "DROP TABLE IF EXISTS browse_rows", "CREATE TABLE browse_rows (name VARCHAR(20))", "INSERT INTO browse_rows VALUES ('fig'), ('lime')",
                  "CREATE DATABASE IF NOT EXISTS browse_schema", "DROP TABLE IF EXISTS browse_schema.browse_rows",
                  "CREATE TABLE browse_schema.browse_rows (name VARCHAR(20))", "INSERT INTO browse_schema.browse_rows VALUES ('kiwi')")
        Dim frm As frmDBConverter = StartMainForm()
        ' The schema is typed before ConnectSource runs.
        frm.txtExistingDBnameSource.Text = "browse_schema"
        ConnectSource(frm, "MariaDB", MariaDBDsn)

        frm.cmbAccessTables.Text = "browse_rows"
        Assert.Equal("1", frm.lblRecordCountAccess.Text)
        Assert.Equal("kiwi", RowsShown(frm.gridData).Rows(0)("name"))
    End Sub

End Class
