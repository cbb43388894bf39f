Partial Public Class frmDBConverter
    Inherits System.Windows.Forms.Form

#Region "Convert"

    ''' <summary>
    ''' Carries out the chosen action with the destination type's routines of mdlTransferData_X:
    ''' 0 table (structure, then content), 1 structure, 2 content, 3 the row shown in gridData,
    ''' 4 every table of the source (after the new database or schema, if one is to be made).
    ''' </summary>
    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        Dim culture = DirectCast(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim createTable As Func(Of Boolean) = Nothing, copyRow As Func(Of Boolean) = Nothing
        Dim copyData As Action = Nothing, copyTables As Action = Nothing, createDB As Func(Of String, Boolean) = Nothing
        Select Case cmbDestDBtype.Text
            Case "MS Access"
                createTable = AddressOf CreateTable_Access : copyData = AddressOf CopyTableData_Access : copyRow = AddressOf CopyRow_Access
                copyTables = AddressOf CopyTables_Access : createDB = Function(name) CreateDB_Access(cnn2, name, DatabaseProvider, NewDatabaseVersion)
            Case "MS SQL Server"
                createTable = AddressOf CreateTable_SQLServer : copyData = AddressOf CopyTableData_SQLServer : copyRow = AddressOf CopyRow_SQLServer
                copyTables = AddressOf CopyTables_SQLServer : createDB = AddressOf CreateDB_SQLServer
            Case "MariaDB"
                createTable = AddressOf CreateTable_MariaDB : copyData = AddressOf CopyTableData_MariaDB : copyRow = AddressOf CopyRow_MariaDB
                copyTables = AddressOf CopyTables_MariaDB : createDB = AddressOf CreateDB_MariaDB
            Case "MySQL"
                createTable = AddressOf CreateTable_MySQL : copyData = AddressOf CopyTableData_MySQL : copyRow = AddressOf CopyRow_MySQL
                copyTables = AddressOf CopyTables_MySQL : createDB = AddressOf CreateDB_MySQL
            Case "Oracle"
                createTable = AddressOf CreateTable_Oracle : copyData = AddressOf CopyTableData_Oracle : copyRow = AddressOf CopyRow_Oracle
                copyTables = AddressOf CopyTables_Oracle : createDB = AddressOf CreateDB_Oracle
            Case "PostgreSQL"
                createTable = AddressOf CreateTable_PostgreSQL : copyData = AddressOf CopyTableData_PostgreSQL : copyRow = AddressOf CopyRow_PostgreSQL
                copyTables = AddressOf CopyTables_PostgreSQL : createDB = AddressOf CreateDB_PostgreSQL
            Case "SQLite"
                createTable = AddressOf CreateTable_SQLite : copyData = AddressOf CopyTableData_SQLite : copyRow = AddressOf CopyRow_SQLite
                copyTables = AddressOf CopyTables_SQLite : createDB = Function(name) CreateDB_SQLite(cnn2, name, txtNewDsnNameDestination.Text)
        End Select

        SimulateConversion = chkSimulateConversion.Checked
        AllowSpaces = chkAllowSpaces.Checked
        AllowSpecialChars = chkAllowSpecialChars.Checked
        AllowUpperCaseLetters = chkAllowUpperCaseLetters.Checked
        ChangeTimestamp2TextColumnFormat = chkChangeTimestamp2TextColumnFormat.Checked
        AllowBlankTimestamp = chkAllowBlankTimestamp.Checked
        SourceCultureName = cmbCultureNameSource.Text
        SourceDateTimeFormat = txtCultureDateFormatSource.Text
        SourceDateTimeFormatFix = chkFixDTformatSource.Checked
        TargetCultureName = cmbCultureNameTarget.Text
        TargetDateTimeFormat = txtCultureDateFormatTarget.Text
        TargetDateTimeFormatFix = chkFixDTformatTarget.Checked
        TakeCursorLocations()
        StopProcessing = False
        SimulateConversionSuccess = True

        Dim action As RadioButton = {rdoDbAction_0, rdoDbAction_1, rdoDbAction_2, rdoDbAction_3, rdoDbAction_4}.FirstOrDefault(Function(r) r.Checked)
        If action Is Nothing Then Exit Sub
        ' Message56: "Aktion gestartet: "
        msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message56", culture.CultureInfo) & action.Text
        txtStatus.Text = msg & vbCrLf
        StatusBar1.Panels(2).Text = msg
        ShowRunning(True, imgTLdefault)

        ' A simulation names the new database or schema it did not make: the next run goes into the connected one.
        Dim connectedSchema As String = SchemaNameDestination
        If action Is rdoDbAction_0 Then
            If createTable() Then copyData()
        ElseIf action Is rdoDbAction_1 Then
            createTable()
        ElseIf action Is rdoDbAction_2 Then
            copyData()
        ElseIf action Is rdoDbAction_3 Then
            copyRow()
        ElseIf rdoCreateDBschema.Checked AndAlso Not createDB(txtNewDBnameDestination.Text.Trim) Then
            ' Message37: "Erzeugen der Datenbank schlug fehl!"
            txtStatus.Text &= cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message37", culture.CultureInfo) & vbCrLf
            SimulateConversionSuccess = False
        Else
            ' A new PostgreSQL schema takes the tables; the other types reconnect to their new database.
            If rdoCreateDBschema.Checked AndAlso cmbDestDBtype.Text = "PostgreSQL" Then SchemaNameDestination = txtNewDBnameDestination.Text.Trim
            copyTables()
        End If
        If SimulateConversion Then SchemaNameDestination = connectedSchema

        ' Message57: "Aktion beendet.", Message58: "Aktion mit Fehlern beendet.", Message59: "Aktion abgebrochen."
        Dim succeeded As Boolean = SimulateConversionSuccess And Not StopProcessing
        msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, If(StopProcessing, "Message59", If(succeeded, "Message57", "Message58")), culture.CultureInfo)
        txtStatus.Text &= msg & vbCrLf
        StatusBar1.Panels(2).Text = msg
        ShowRunning(False, If(succeeded, imgTLgreen, imgTLred))
    End Sub

    ''' <summary>
    ''' While a run lasts: the hourglass, the transfer bar and the abort button; the traffic light
    ''' shows only light.
    ''' </summary>
    Private Sub ShowRunning(ByVal running As Boolean, ByVal light As PictureBox)
        SetHourglass(running)
        picDataTransfer.Visible = running
        btnAbortProcessing.Visible = running
        For Each img As PictureBox In {imgTLdefault, imgTLgreen, imgTLred}
            img.Visible = img Is light
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Each action enables the options its routines read: table type and index where tables are
    ''' made, keeping or deleting the source's data where content is copied, a new table name for
    ''' one table (emptied for the other actions, whose routines would read it), a new database or
    ''' schema for the whole database.
    ''' </summary>
    Private Sub rdoDbAction_CheckedChanged(sender As Object, e As EventArgs) Handles rdoDbAction_0.CheckedChanged, rdoDbAction_1.CheckedChanged,
        rdoDbAction_2.CheckedChanged, rdoDbAction_3.CheckedChanged, rdoDbAction_4.CheckedChanged
        Dim makesTables As Boolean = rdoDbAction_0.Checked Or rdoDbAction_1.Checked Or rdoDbAction_4.Checked
        Dim copiesContent As Boolean = rdoDbAction_0.Checked Or rdoDbAction_2.Checked Or rdoDbAction_4.Checked
        grpTableTypeMySQL.Enabled = makesTables And (cmbDestDBtype.Text = "MariaDB" Or cmbDestDBtype.Text = "MySQL")
        chkCreateIndexMySQL.Enabled = makesTables
        optDataProtec.Enabled = copiesContent
        optDataDelete.Enabled = copiesContent
        txtNewTableDestination.Enabled = rdoDbAction_0.Checked Or rdoDbAction_1.Checked
        If Not txtNewTableDestination.Enabled Then txtNewTableDestination.Clear()
        grbDBschema.Enabled = rdoDbAction_4.Checked
        txtNewDBnameDestination.Enabled = rdoDbAction_4.Checked
    End Sub

    Private Sub btnAbortProcessing_Click(sender As Object, e As EventArgs) Handles btnAbortProcessing.Click
        StopProcessing = True
    End Sub

    ''' <summary>
    ''' "Zeige Report": the run's status text in frmStatusReport.
    ''' </summary>
    Private Sub btnShowReport_Click(sender As Object, e As EventArgs) Handles btnShowReport.Click, mnuSaveReport.Click
        Using report As New frmStatusReport
            report.txtStatus.Text = txtStatus.Text
            report.ShowDialog(Me)
        End Using
    End Sub

#End Region

End Class
