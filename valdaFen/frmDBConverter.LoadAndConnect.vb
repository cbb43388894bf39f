Partial Public Class frmDBConverter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The database types exactly as the modules compare them.
    ''' </summary>
    Private ReadOnly DatabaseTypes() As String = {"MS Access", "MS SQL Server", "MariaDB", "MySQL", "Oracle", "PostgreSQL", "SQLite"}

    ''' <summary>
    ''' Order matters here: HOMEPath must be set before INIfile, every ReadIniSetting reads INIfile,
    ''' and the language must be loaded before FillMappingNames, which reads
    ''' cmbLanguage.SelectedItem for its first entry.
    ''' </summary>
    Private Sub frmDBConverter_Load(sender As Object, e As EventArgs) Handles Me.Load
        HOMEPath = GetHOMEPath()
        AppDataPath = GetAppDataPath()
        INIfile = HOMEPath & Path.DirectorySeparatorChar & "valdaFen.ini"

        ' Each flag is on only when the stored text equals "True"; any other text leaves it off.
        DebugOutputOn = ReadIniSetting("General", "DebugOutputOn") = "True"
        ShowErrorMsgboxes = ReadIniSetting("General", "ShowErrorMsgboxes") = "True"
        ZipCompressionLevel = ReadIniSetting("General", "ZipCompressionLevel")
        ' Only the Server option of each pair is set here; TakeCursorLocations later turns option
        ' 0 into "Client" and every other state into "Server".
        optcnnCursorLocation1.Checked = ReadIniSetting("General", "cnnCursorLocation") = "Server"
        optrstCursorLocation1.Checked = ReadIniSetting("General", "rstCursorLocation") = "Server"
        ' DatabaseProvider serves as the format string in BuildConnectString and, together with
        ' NewDatabaseVersion, as an argument to CreateDB_Access in btnStart_Click.
        DatabaseProvider = ReadIniSetting("General", "DatabaseProvider")
        NewDatabaseVersion = ReadIniSetting("General", "NewDatabaseVersion")
        mnuSetAutoUpdateCheck.Checked = ReadIniSetting("General", "AutoUpdateCheck") = "True"

        CheckVersion(Me)
        lblLicenceMsg.Visible = Not LicCheck

        LoadLanguageData(cmbLanguage)
        ' Keeps the language that was in effect at start-up, before any switch through
        ' btnApplyLanguage.
        InitialLanguage = cmbLanguage.Text
        cls_FormLanguageSwitchSingleton.Instance.ApplyLanguage(Me, DirectCast(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem).CultureInfo)

        ' All four lists share DatabaseTypes, and btnStart_Click, GetDBTables and SchemaNameFor
        ' match these exact texts in their Select Case; an unknown text makes GetDBTables return
        ' False and SchemaNameFor return "none".
        cmbSrcDBtype.Items.AddRange(DatabaseTypes)
        cmbDestDBtype.Items.AddRange(DatabaseTypes)
        FillDriverLists()
        cmbCultureDBtypeSource.Items.AddRange(DatabaseTypes)
        cmbCultureDBtypeTarget.Items.AddRange(DatabaseTypes)
        LoadCultureSettings()

        FillMappingNames()

        ' Date and time are taken once, when the form loads.
        sbDatum.Text = Format(Now, "dd.MM.yyyy")
        sbZeit.Text = Format(Now, "HH:mm")

        ' The restored choices come first; both sides then start disconnected whatever was
        ' restored, which also sets the transfer buttons and the socket through
        ' ShowConnectionState.
        RestoreLastSessionData()
        SetSourceConnected(False)
        SetDestinationConnected(False)
        rs.FindAllControls(Me)
        Call New cls_Check4Update().AutoUpdateCheck(mnuSetAutoUpdateCheck.Checked)
    End Sub

    Private Sub frmDBConverter_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' The session is saved before EndProgram, while the controls still hold the last choices.
        SaveLastSessionData()
        EndProgram()
    End Sub

    Private Sub frmDBConverter_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        rs.ResizeAllControls(Me)
    End Sub

    Private Sub mnuFileExit_Click(sender As Object, e As EventArgs) Handles mnuFileExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The value of key in section of valdaFen.ini.
    ''' </summary>
    Private Function ReadIniSetting(ByVal section As String, ByVal key As String) As String
        ' SucheKeyInSYSDirect writes its result into the shared SuchKeyValue array, with the value
        ' at element 1; the next lookup overwrites it, so it is returned at once.
        SucheKeyInSYSDirect(section, key, SuchKeyValue, INIfile)
        Return SuchKeyValue(1)
    End Function

    ''' <summary>
    ''' cmbMappingName: the "complete DB" entry (no mapping), then the files of HOMEPath/mappings.
    ''' </summary>
    Private Sub FillMappingNames()
        Dim culture = DirectCast(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        ' Clearing first lets the list be rebuilt without duplicates; index 0 stays the no-mapping
        ' entry that btnApplyLanguage_Click retranslates by position.
        cmbMappingName.Items.Clear()
        cmbMappingName.Items.Add(cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Expression7", culture.CultureInfo))
        Dim mappingFolder As String = HOMEPath & Path.DirectorySeparatorChar & "mappings"
        If Directory.Exists(mappingFolder) Then
            ' Every file in the folder is listed, with no extension filter and no sorting here,
            ' and only its file name is shown; a missing folder leaves just the first entry.
            For Each mappingFile As String In Directory.GetFiles(mappingFolder)
                cmbMappingName.Items.Add(Path.GetFileName(mappingFile))
            Next
        End If
        ' Selecting 0 makes the complete-DB entry the default after each refill.
        cmbMappingName.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Both colours turn LimeGreen while the pointer is over the control; sender is assigned to a
    ''' Button, so every handled control must be a Button, and AnimateLeave must list any control
    ''' added here.
    ''' </summary>
    Private Sub AnimateHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        btnAZsort_SourceAttribute.MouseHover, btnAZsort_TargetAttribute.MouseHover, btnAbortProcessing.MouseHover,
        btnAddAttribute_SourceAttribute.MouseHover, btnAddAttribute_TargetAttribute.MouseHover, btnApplyLanguage.MouseHover,
        btnCheckMappingRelation.MouseHover, btnClearChecks_SourceAttribute.MouseHover, btnClearChecks_TargetAttribute.MouseHover,
        btnConnectStringDest.MouseHover, btnConnectStringSrc.MouseHover, btnCreateMapping.MouseHover, btnCreateMappingMulti.MouseHover,
        btnDeleteLine_SourceAttribute.MouseHover, btnDeleteLine_TargetAttribute.MouseHover, btnDeleteUnselectedMappingRelation.MouseHover,
        btnDestDNSreload.MouseHover, btnEditMapping.MouseHover, btnEditMappingGraphical.MouseHover, btnExitMappingFile.MouseHover,
        btnODBC32bitConfig.MouseHover, btnODBC64bitConfig.MouseHover, btnReadFromDB.MouseHover, btnRestoreLastSession.MouseHover, btnSave.MouseHover,
        btnSaveMappingFile.MouseHover, btnSetChecks_SourceAttribute.MouseHover, btnSetChecks_TargetAttribute.MouseHover, btnShowReport.MouseHover,
        btnSrcDNSreload.MouseHover, btnStart.MouseHover, btnUpdAttribute_SourceAttribute.MouseHover, cmdConnectDestDB.MouseHover, cmdConnectSrcDB.MouseHover,
        cmdDisconnectDestDB.MouseHover, cmdDisconnectSrcDB.MouseHover, cmdExecuteAccess.MouseHover, cmdExecuteMySQL.MouseHover
        Dim myBtn As Button
        myBtn = sender
        With myBtn
            .BackColor = Color.LimeGreen
            .ForeColor = Color.LimeGreen
        End With
    End Sub

    Private Sub AnimateLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        btnAZsort_SourceAttribute.MouseLeave, btnAZsort_TargetAttribute.MouseLeave, btnAbortProcessing.MouseLeave,
        btnAddAttribute_SourceAttribute.MouseLeave, btnAddAttribute_TargetAttribute.MouseLeave, btnApplyLanguage.MouseLeave,
        btnCheckMappingRelation.MouseLeave, btnClearChecks_SourceAttribute.MouseLeave, btnClearChecks_TargetAttribute.MouseLeave,
        btnConnectStringDest.MouseLeave, btnConnectStringSrc.MouseLeave, btnCreateMapping.MouseLeave, btnCreateMappingMulti.MouseLeave,
        btnDeleteLine_SourceAttribute.MouseLeave, btnDeleteLine_TargetAttribute.MouseLeave, btnDeleteUnselectedMappingRelation.MouseLeave,
        btnDestDNSreload.MouseLeave, btnEditMapping.MouseLeave, btnEditMappingGraphical.MouseLeave, btnExitMappingFile.MouseLeave,
        btnODBC32bitConfig.MouseLeave, btnODBC64bitConfig.MouseLeave, btnReadFromDB.MouseLeave, btnRestoreLastSession.MouseLeave, btnSave.MouseLeave,
        btnSaveMappingFile.MouseLeave, btnSetChecks_SourceAttribute.MouseLeave, btnSetChecks_TargetAttribute.MouseLeave, btnShowReport.MouseLeave,
        btnSrcDNSreload.MouseLeave, btnStart.MouseLeave, btnUpdAttribute_SourceAttribute.MouseLeave, cmdConnectDestDB.MouseLeave, cmdConnectSrcDB.MouseLeave,
        cmdDisconnectDestDB.MouseLeave, cmdDisconnectSrcDB.MouseLeave, cmdExecuteAccess.MouseLeave, cmdExecuteMySQL.MouseLeave
        Dim myBtn As Button
        myBtn = sender
        With myBtn
            ' Back colour and fore colour both return to the default control colour.
            .BackColor = System.Windows.Forms.Control.DefaultBackColor
            .ForeColor = System.Windows.Forms.Control.DefaultBackColor
        End With
    End Sub

#Region "Connect and disconnect"

    Private Sub cmbSrcDBtype_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSrcDBtype.SelectedIndexChanged
        ' The click-to-run provider only concerns MS Access.
        chkSrcClickToRun.Visible = cmbSrcDBtype.Text = "MS Access"
    End Sub

    Private Sub cmbDestDBtype_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDestDBtype.SelectedIndexChanged
        ' The same rule as cmbSrcDBtype, applied to the destination's click-to-run option.
        chkDestClickToRun.Visible = cmbDestDBtype.Text = "MS Access"
    End Sub

    ''' <summary>
    ''' The cursor locations chosen on the configuration tab, as ConnectDatabase and RecordsetOpen read them.
    ''' </summary>
    Private Sub TakeCursorLocations()
        ' Called before each connect and before each run, so whatever the configuration tab shows
        ' at that moment is what gets used.
        cnnCursorLocation = If(optcnnCursorLocation0.Checked, "Client", "Server")
        rstCursorLocation = If(optrstCursorLocation0.Checked, "Client", "Server")
    End Sub

    ''' <summary>
    ''' The connection string the connect handlers store in the database name's Tag: for MS Access
    ''' the DatabaseProvider with the file, else the DSN with user, password and database.
    ''' </summary>
    Private Function BuildConnectString(ByVal dbType As String, ByVal dsn As String, ByVal user As String, ByVal password As String, ByVal dbName As String) As String
        ' For MS Access, String.Format puts dbName in place of each {0} in DatabaseProvider; dsn,
        ' user and password are ignored.
        If dbType = "MS Access" Then Return String.Format(DatabaseProvider, dbName)
        ' For other types, dsn "D", user "u", password "p" and dbName "db" give "Data
        ' Source=D;User ID=u;Password=p;Initial Catalog=db".
        Dim connectString As String = "Data Source=" & dsn & ";User ID=" & user & ";Password=" & password
        ' An empty dbName leaves Initial Catalog out.
        If dbName.Length > 0 Then connectString &= ";Initial Catalog=" & dbName
        Return connectString
    End Function

    ''' <summary>
    ''' The schema the modules put before a table name: the one typed in, else the type's own.
    ''' </summary>
    Private Function SchemaNameFor(ByVal dbType As String, ByVal typedSchema As String, ByVal dbName As String, ByVal user As String) As String
        ' A typed schema is used trimmed, and a blank one falls back to the type's default: Oracle
        ' with user "appuser" gives "APPUSER", MariaDB with database "shop" gives "shop", and MS
        ' Access or an unknown type gives "none".
        If typedSchema.Trim.Length > 0 Then Return typedSchema.Trim
        Select Case dbType
            Case "MS SQL Server" : Return "dbo"
            Case "MariaDB", "MySQL" : Return dbName
            Case "Oracle" : Return user.ToUpper
            Case "PostgreSQL" : Return "public"
            Case "SQLite" : Return "main"
            Case Else : Return "none"
        End Select
    End Function

    ''' <summary>
    ''' Opens conn from the Tag of txtDBName through the type's GetDBTables_X and returns its tables.
    ''' </summary>
    Private Function GetDBTables(ByVal dbType As String, ByRef conn As ADODB.Connection, ByVal txtDBName As TextBox, ByRef tables() As String,
                                 ByVal user As String, ByVal allTables As CheckBox, ByVal schemaName As String) As Boolean
        Select Case dbType
            ' Only MS Access also gets FileNameAccess, which cmdConnectSrcDB_Click sets just
            ' before this call.
            Case "MS Access" : Return GetDBTables_Access(conn, txtDBName, FileNameAccess, tables, user, allTables, schemaName)
            Case "MS SQL Server" : Return GetDBTables_SQLServer(conn, txtDBName, tables, user, allTables, schemaName)
            Case "MariaDB" : Return GetDBTables_MariaDB(conn, txtDBName, tables, user, allTables, schemaName)
            Case "MySQL" : Return GetDBTables_MySQL(conn, txtDBName, tables, user, allTables, schemaName)
            Case "Oracle" : Return GetDBTables_Oracle(conn, txtDBName, tables, user, allTables, schemaName)
            Case "PostgreSQL" : Return GetDBTables_PostgreSQL(conn, txtDBName, tables, user, allTables, schemaName)
            Case "SQLite" : Return GetDBTables_SQLite(conn, txtDBName, tables, user, allTables, schemaName)
        End Select
        ' No case matched: conn is left untouched and the caller gets False.
        Return False
    End Function

    Private Sub cmdConnectSrcDB_Click(sender As Object, e As EventArgs) Handles cmdConnectSrcDB.Click
        SetHourglass(True)
        TakeCursorLocations()
        ' FileNameAccess and the Tag must be set before GetDBTables, which passes them on.
        FileNameAccess = txtSrcDBName.Text
        txtSrcDBName.Tag = BuildConnectString(cmbSrcDBtype.Text, txtDsnSource.Text, txtUsernameSource.Text, txtPasswordSource.Text, txtSrcDBName.Text)
        ' The source side uses a schema typed in txtExistingDBnameSource; the destination side
        ' ignores any typed schema.
        SchemaNameSource = SchemaNameFor(cmbSrcDBtype.Text, txtExistingDBnameSource.Text, txtSrcDBName.Text, txtUsernameSource.Text)

        ' Any earlier source connection is closed, and a new ADODB.Connection takes its place.
        CloseAccesConnection()
        cnn = New ADODB.Connection
        GetDBTables(cmbSrcDBtype.Text, cnn, txtSrcDBName, DB1Tables, txtUsernameSource.Text.Trim, chkAllTablesSrc, SchemaNameSource)
        cmbAccessTables.Items.Clear()
        ' Success is judged by the connection's state, not by GetDBTables' result; if it is not
        ' open, the side stays disconnected with an empty table list.
        If cnn.State = ADODB.ObjectStateEnum.adStateOpen Then
            ' The table array is read from index 1, so element 0 is never listed, and an array
            ' holding only element 0 adds nothing.
            For i As Integer = 1 To UBound(DB1Tables)
                cmbAccessTables.Items.Add(DB1Tables(i))
            Next
            SetSourceConnected(True)
        End If
        SetHourglass(False)
    End Sub

    ''' <summary>
    ''' Clears every view of the last source table along with the connection, so no grid or field
    ''' data outlives the disconnect.
    ''' </summary>
    Private Sub cmdDisconnectSrcDB_Click(sender As Object, e As EventArgs) Handles cmdDisconnectSrcDB.Click
        CloseAccesConnection()
        cmbAccessTables.Items.Clear()
        lstAccessTable.Items.Clear()
        ClearDataGrid(gridData)
        lblRecordCountAccess.Text = String.Empty
        lblColumnAccess.Text = String.Empty
        txtFieldTypeAccess.Text = String.Empty
        txtFieldLengthAccess.Text = String.Empty
        SetSourceConnected(False)
    End Sub

    Public Sub cmdConnectDestDB_Click(sender As Object, e As EventArgs) Handles cmdConnectDestDB.Click
        SetHourglass(True)
        TakeCursorLocations()
        txtDestDBName.Tag = BuildConnectString(cmbDestDBtype.Text, txtDsnDestination.Text, txtUsernameDestination.Text, txtPasswordDestination.Text, txtDestDBName.Text)
        ' Passing String.Empty gives the destination its type's default schema, such as "dbo" for
        ' MS SQL Server; btnStart_Click may switch it to a new PostgreSQL schema and restores it
        ' after a simulation.
        SchemaNameDestination = SchemaNameFor(cmbDestDBtype.Text, String.Empty, txtDestDBName.Text, txtUsernameDestination.Text)
        ' This is set for every destination type, not only PostgreSQL.
        UserNamePostgreSQL = txtUsernameDestination.Text.Trim

        CloseMySQLConnection()
        cnn2 = New ADODB.Connection
        ' Same path as the source: DB2Tables is listed from index 1, and the state of cnn2 decides
        ' the outcome.
        GetDBTables(cmbDestDBtype.Text, cnn2, txtDestDBName, DB2Tables, txtUsernameDestination.Text.Trim, chkAllTablesDest, SchemaNameDestination)
        cmbMySQLTables.Items.Clear()
        If cnn2.State = ADODB.ObjectStateEnum.adStateOpen Then
            For i As Integer = 1 To UBound(DB2Tables)
                cmbMySQLTables.Items.Add(DB2Tables(i))
            Next
            SetDestinationConnected(True)
        End If
        SetHourglass(False)
    End Sub

    Public Sub cmdDisconnectDestDB_Click(sender As Object, e As EventArgs) Handles cmdDisconnectDestDB.Click
        ' Mirrors the source disconnect for cnn2 and the destination's views.
        CloseMySQLConnection()
        cmbMySQLTables.Items.Clear()
        lstMySQLTable.Items.Clear()
        ClearDataGrid(gridDataMySQL)
        lblRecordCountMySQL.Text = String.Empty
        lblColumnMySQL.Text = String.Empty
        txtFieldTypeMySQL.Text = String.Empty
        txtFieldLengthMySQL.Text = String.Empty
        SetDestinationConnected(False)
    End Sub

    ''' <summary>
    ''' The unplugged socket connects both sides, the plugged one disconnects them.
    ''' </summary>
    Private Sub picDataConnectionUnplugged_Click(sender As Object, e As EventArgs) Handles picDataConnectionUnplugged.Click
        ' Source first, then destination; each handler runs on its own, so a failed source does
        ' not stop the destination from connecting.
        cmdConnectSrcDB_Click(cmdConnectSrcDB, e)
        cmdConnectDestDB_Click(cmdConnectDestDB, e)
    End Sub

    Private Sub picDataConnectionPlugged_Click(sender As Object, e As EventArgs) Handles picDataConnectionPlugged.Click
        cmdDisconnectSrcDB_Click(cmdDisconnectSrcDB, e)
        cmdDisconnectDestDB_Click(cmdDisconnectDestDB, e)
    End Sub

    Private Sub SetSourceConnected(ByVal connected As Boolean)
        ' optDataProtec and optDataDelete are also switched by rdoDbAction_CheckedChanged, so
        ' whichever of the two runs last decides their state.
        For Each ctl As Control In New Control() {cmbAccessTables, lstAccessTable, Frame3, Label2, txtSQLAccess, cmdExecuteAccess, cmdDisconnectSrcDB, optDataProtec, optDataDelete}
            ctl.Enabled = connected
        Next
        ' Connect and disconnect share one spot: only the one that applies shows.
        cmdConnectSrcDB.Enabled = Not connected
        cmdConnectSrcDB.Visible = Not connected
        cmdDisconnectSrcDB.Visible = connected
        ' The type is locked while connected, so the Select Case in btnStart_Click and the open
        ' connection stay on the same type.
        cmbSrcDBtype.Enabled = Not connected
        ShowConnectionState()
    End Sub

    Private Sub SetDestinationConnected(ByVal connected As Boolean)
        ' Unlike the source list, this one leaves out the data-keeping options.
        For Each ctl As Control In New Control() {cmbMySQLTables, lstMySQLTable, Frame5, Label17, txtSQLMysql, cmdExecuteMySQL, cmdDisconnectDestDB}
            ctl.Enabled = connected
        Next
        cmdConnectDestDB.Enabled = Not connected
        cmdConnectDestDB.Visible = Not connected
        cmdDisconnectDestDB.Visible = connected
        cmbDestDBtype.Enabled = Not connected
        ShowConnectionState()
    End Sub

    ''' <summary>
    ''' The transfer buttons and the plugged socket need both connections open.
    ''' </summary>
    Private Sub ShowConnectionState()
        ' The disconnect buttons act as the connection flags: each Set…Connected enables its own
        ' only while connected, so enabling them anywhere else would show a plugged socket with no
        ' open connections.
        Dim both As Boolean = cmdDisconnectSrcDB.Enabled And cmdDisconnectDestDB.Enabled
        fraButtons.Enabled = both
        picDataConnectionPlugged.Visible = both
        picDataConnectionUnplugged.Visible = Not both
    End Sub

#End Region

End Class
