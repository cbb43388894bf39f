''' <summary>
''' The mapping tab: a mapping built in the editor from the connected databases, saved, listed and
''' reopened; a copy with and without it.
''' </summary>
Public Class MappingTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainForm()
    End Sub

    ''' <summary>
    ''' Both databases are rebuilt: the source table gets two rows, and the destination gets
    ''' map_target for copies with the mapping and an empty map_people for copies without it.
    ''' </summary>
    Private Shared Function StartConnected(ByVal srcType As String, ByVal srcDsn As String, ByVal destType As String, ByVal destDsn As String) As frmDBConverter
        ExecuteOn(srcDsn, "DROP TABLE IF EXISTS map_people",
                  "CREATE TABLE map_people (id INTEGER, name VARCHAR(40), city VARCHAR(40))",
                  "INSERT INTO map_people VALUES (1, 'Anna', 'Bonn'), (2, 'Ben', 'Essen')")
        ExecuteOn(destDsn, "DROP TABLE IF EXISTS map_target", "DROP TABLE IF EXISTS map_people",
                  "CREATE TABLE map_target (nr INTEGER, label VARCHAR(40))",
                  "CREATE TABLE map_people (id INTEGER, name VARCHAR(40), city VARCHAR(40))")
        Dim frm As frmDBConverter = StartMainForm()
        ' A mapping file left by an earlier test is removed so BuildMapping saves a new one under
        ' the same name.
        File.Delete(Path.Combine(HOMEPath, "mappings", "map_people.ini"))
        ConnectSource(frm, srcType, srcDsn)
        ' Both sides are connected before the editor opens because btnReadFromDB lists the tables
        ' of the two connected databases.
        ConnectDestination(frm, destType, destDsn)
        Return frm
    End Function

    ''' <summary>
    ''' A new mapping named map_people.ini in the editor: map_people's id and name related to
    ''' map_target's nr and label, city dropped, saved.
    ''' </summary>
    Private Shared Sub BuildMapping(ByVal frm As frmDBConverter)
        frm.tabDBconnect.SelectedTab = frm.tbbDBMappings
        frm.btnEditMappingGraphical.PerformClick()
        frm.chkReleaseDialogFields.Checked = True
        frm.cmbMappingNameGraphically.Text = "map_people.ini"
        ' Reading from the databases fills the two table lists, and choosing a table fills its
        ' attribute list in column order, as the next two assertions show.
        frm.btnReadFromDB.PerformClick()
        frm.cmbSourceTableName.SelectedItem = "map_people"
        frm.cmbTargetTableName.SelectedItem = "map_target"
        Assert.Equal({"id", "name", "city"}, frm.lstSourceAttribute.Items.Cast(Of String))
        Assert.Equal({"nr", "label"}, frm.lstTargetAttribute.Items.Cast(Of String))
        frm.btnSetChecks_TargetAttribute.PerformClick()
        frm.lstSourceAttribute.SetSelected(0, True)
        frm.lstSourceAttribute.SetSelected(1, True)
        ' Source rows 0 and 1 are related to the target rows in order, id to nr and name to label;
        ' the unrelated city is then deleted, so only two attributes per side are saved.
        frm.btnCreateMappingMulti.PerformClick()
        frm.btnDeleteUnselectedMappingRelation.PerformClick()
        frm.btnSaveMappingFile.PerformClick()
        frm.btnExitMappingFile.PerformClick()
    End Sub

    ''' <summary>
    ''' btnStart's action 2 (copy the content) from map_people into map_target with map_people.ini chosen.
    ''' </summary>
    Private Shared Sub CopyWithTheMapping(ByVal frm As frmDBConverter)
        frm.cmbMappingName.SelectedItem = "map_people.ini"
        frm.cmbAccessTables.Text = "map_people"
        frm.cmbMySQLTables.Text = "map_target"
        frm.rdoDbAction_2.Checked = True
        ' MessageBoxesOf collects the boxes the click shows; an empty list is the sign that the
        ' copy reported no error.
        Assert.Empty(MessageBoxesOf(Sub() frm.btnStart.PerformClick()))
    End Sub

    <Fact>
    Public Sub AMappingBuiltFromTheDatabases_IsSavedListedShownAndReopenedToBeChanged()
        Dim frm As frmDBConverter = StartConnected("PostgreSQL", PostgreSQLDsn, "MariaDB", MariaDBDsn)
        BuildMapping(frm)
        Dim fileName As String = Path.Combine(HOMEPath, "mappings", "map_people.ini")
        ' Table names go under SourceTableName and TargetTableName, and each table gets its own
        ' section of numbered attributes closed by an empty Attribute entry; city is gone.
        Assert.Equal({"[SourceTableName]", "SourceTableName1=map_people", "[TargetTableName]", "TargetTableName1=map_target",
                      "[Source_map_people]", "Attribute1=id", "Attribute2=name", "Attribute3=",
                      "[Target_map_target]", "Attribute1=nr", "Attribute2=label", "Attribute3="}, File.ReadAllLines(fileName))

        frm.cmbMappingName.SelectedItem = "map_people.ini"
        ' The listing pairs the tables in a header joined by ~|~, then gives each table's
        ' attributes after a blank line.
        Assert.Equal({"Source Table name: map_people ~|~ Target Table name: map_target", "", "Source Table: map_people", "Attribute: id", "Attribute: name",
                      "", "Target Table: map_target", "Attribute: nr", "Attribute: label"}, frm.lstMappingLines.Items.Cast(Of String))

        ' Reopened from the file: name becomes city, label's line goes; the shorter list reads back whole.
        frm.btnEditMappingGraphical.PerformClick()
        ' Reopening reads the attributes back only up to the empty Attribute3, so two rows appear
        ' per side.
        Assert.Equal({"id", "name"}, frm.lstSourceAttribute.Items.Cast(Of String))
        frm.lstSourceAttribute.SetSelected(1, True)
        frm.txtSourceAttribute.Text = "city"
        ' Row 1 is selected and its text replaced, so the update changes name into city in place
        ' rather than adding a row.
        frm.btnUpdAttribute_SourceAttribute.PerformClick()
        frm.lstTargetAttribute.SetSelected(1, True)
        frm.btnDeleteLine_TargetAttribute.PerformClick()
        frm.btnSaveMappingFile.PerformClick()
        ' After the save the listing is rebuilt from the file, showing city in place of name and
        ' no label line.
        Assert.Equal({"Source Table name: map_people ~|~ Target Table name: map_target", "", "Source Table: map_people", "Attribute: id", "Attribute: city",
                      "", "Target Table: map_target", "Attribute: nr"}, frm.lstMappingLines.Items.Cast(Of String))
        ' Saving under an existing name keeps a single entry in cmbMappingName instead of adding
        ' it twice.
        Assert.Equal(1, frm.cmbMappingName.Items.Cast(Of String).Count(Function(name) name = "map_people.ini"))
    End Sub

    <Fact>
    Public Sub AFileWithTwoPairs_ShowsAndSavesPair2WithItsOwnTarget()
        Dim fileName As String = Path.Combine(GetHOMEPath(), "mappings", "map_pairs.ini")
        Directory.CreateDirectory(Path.GetDirectoryName(fileName))
        ' The file is written directly with two pairs, a with x and b with y, each table with one
        ' attribute.
        File.WriteAllLines(fileName, {"[SourceTableName]", "SourceTableName1=a", "SourceTableName2=b", "[TargetTableName]", "TargetTableName1=x", "TargetTableName2=y",
                                      "[Source_a]", "Attribute1=a1", "[Target_x]", "Attribute1=x1", "[Source_b]", "Attribute1=b1", "[Target_y]", "Attribute1=y1"})
        Dim frm As frmDBConverter = StartMainForm()
        frm.tabDBconnect.SelectedTab = frm.tbbDBMappings
        frm.cmbMappingName.SelectedItem = "map_pairs.ini"
        frm.btnEditMappingGraphical.PerformClick()
        ' Choosing the second source table brings up the target with the same number,
        ' TargetTableName2, and that target's attributes.
        frm.cmbSourceTableName.SelectedItem = "b"
        Assert.Equal("y", frm.cmbTargetTableName.Text)
        Assert.Equal({"y1"}, frm.lstTargetAttribute.Items.Cast(Of String))
        frm.btnSaveMappingFile.PerformClick()
        ' The save writes both target names back in their numbered order, so pair 2's target does
        ' not replace pair 1's.
        Assert.Equal({"TargetTableName1=x", "TargetTableName2=y"}, File.ReadAllLines(fileName).Where(Function(line) line.StartsWith("TargetTableName")))
    End Sub

    <Theory>
    <InlineData("PostgreSQL", PostgreSQLDsn, "MariaDB", MariaDBDsn)>
    <InlineData("PostgreSQL", PostgreSQLDsn, "MySQL", MariaDBDsn)>
    <InlineData("PostgreSQL", PostgreSQLDsn, "SQLite", SQLiteDsn)>
    <InlineData("MariaDB", MariaDBDsn, "PostgreSQL", PostgreSQLDsn)>
    Public Sub ACopyWithTheMapping_FillsOnlyTheTargetColumns_AndWithoutItAllColumns(ByVal srcType As String, ByVal srcDsn As String, ByVal destType As String, ByVal destDsn As String)
        Dim frm As frmDBConverter = StartConnected(srcType, srcDsn, destType, destDsn)
        BuildMapping(frm)

        ' btnStart's action 2 (copy the content) with the mapping chosen, then without it.
        frm.tabDBconnect.SelectedTab = frm.tabDBConverter
        CopyWithTheMapping(frm)
        ' Through the mapping, id goes into nr and name into label, while city, having no target
        ' column, is not copied.
        Assert.Equal({"1|Anna"}, RowsOf(destDsn, "SELECT nr, label FROM map_target"))

        ' Index 0 is the entry for the whole database, shown in English as Complete DB, so the
        ' copy into map_people is made without the mapping and fills all three columns.
        frm.cmbMappingName.SelectedIndex = 0
        frm.cmbMySQLTables.Text = "map_people"
        Assert.Empty(MessageBoxesOf(Sub() frm.btnStart.PerformClick()))
        Assert.Equal({"1|Anna|Bonn"}, RowsOf(destDsn, "SELECT id, name, city FROM map_people"))
    End Sub

    ''' <summary>
    ''' A mapping typed with a source column in other letters than PostgreSQL hands the column back
    ''' (NAME for name), so the last column read finds no entry: the columns found are copied.
    ''' </summary>
    <Theory>
    <InlineData("MariaDB", MariaDBDsn)>
    <InlineData("MySQL", MariaDBDsn)>
    <InlineData("SQLite", SQLiteDsn)>
    Public Sub ACopyWithAMappingWhoseLastColumnFindsNoEntry_CopiesTheColumnsFound(ByVal destType As String, ByVal destDsn As String)
        Dim frm As frmDBConverter = StartConnected("PostgreSQL", PostgreSQLDsn, destType, destDsn)
        ' The mappings folder is created in case it is missing; CreateDirectory leaves an existing
        ' folder as it is.
        Directory.CreateDirectory(Path.Combine(HOMEPath, "mappings"))
        ' Written by hand, with no closing empty Attribute entries and with the source column as
        ' NAME.
        File.WriteAllLines(Path.Combine(HOMEPath, "mappings", "map_people.ini"), {"[SourceTableName]", "SourceTableName1=map_people", "[TargetTableName]", "TargetTableName1=map_target",
                                                                                  "[Source_map_people]", "Attribute1=id", "Attribute2=NAME", "[Target_map_target]", "Attribute1=nr", "Attribute2=label"})
        ' The file did not pass through the editor, so its name is added to the list by hand for
        ' CopyWithTheMapping to choose it.
        frm.cmbMappingName.Items.Add("map_people.ini")
        CopyWithTheMapping(frm)
        ' nr still receives 1, but label stays empty, because NAME finds no entry among the
        ' columns PostgreSQL hands back.
        Assert.Equal({"1|"}, RowsOf(destDsn, "SELECT nr, label FROM map_target"))
    End Sub

    <Fact>
    Public Sub RelationsSwitchedOn_AreMadeByClicksAndChecked_SwitchedOffNot()
        Dim frm As frmDBConverter = StartMainForm()
        frm.tabDBconnect.SelectedTab = frm.tbbDBMappings
        frm.btnEditMappingGraphical.PerformClick()
        ' Two rows on each side: id and name as sources, id_x and name_x as targets.
        For Each name As String In {"id", "name"}
            frm.txtSourceAttribute.Text = name
            frm.btnAddAttribute_SourceAttribute.PerformClick()
            frm.txtTargetAttribute.Text = name & "_x"
            frm.btnAddAttribute_TargetAttribute.PerformClick()
        Next

        frm.btnCheckRelationshipsON.PerformClick()
        frm.lstSourceAttribute.SetSelected(0, True)
        ' With checking on, selecting target row 1 against source row 0 is refused: the source
        ' selection is cleared and the status bar reports it.
        frm.lstTargetAttribute.SetSelected(1, True)
        Assert.Empty(frm.lstSourceAttribute.SelectedIndices)
        Assert.StartsWith("Zuordnung nicht bündig", frm.StatusBar1.Panels(2).Text)

        frm.btnCheckRelationshipsOFF.PerformClick()
        frm.lstTargetAttribute.SetSelected(1, True)
        frm.lstSourceAttribute.SetSelected(1, True)
        ' With checking off, selecting target row 0 leaves source row 1 selected, so selections no
        ' longer have to match.
        frm.lstTargetAttribute.SetSelected(0, True)
        Assert.Equal({1}, frm.lstSourceAttribute.SelectedIndices.Cast(Of Integer))
    End Sub

End Class
