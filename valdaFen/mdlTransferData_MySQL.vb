Imports System.Globalization
Imports ADODB

''' <summary>
''' Copies tables from the selected source database to the destination server through two ADODB
''' connections: cnn reads the source, and cnn2 runs the CREATE DATABASE, CREATE TABLE and INSERT
''' statements. CopyTables_MySQL walks the source table list. For each table it calls
''' CreateTable_MySQL, which builds a CREATE TABLE from the per-column type codes in TypeAccess, and
''' then CopyTableData_MySQL, which turns each source record into one INSERT. CopyRow_MySQL does the
''' same for the single row shown in the grid, and CreateDB_MySQL creates a database and reconnects
''' to it. The public routines read their settings from frmDBConverter controls and from shared
''' flags such as SimulateConversion and StopProcessing. CreateTable_MySQL leaves the new table in
''' TableMySQLName and cmbMySQLTables for the copy step that follows.
''' </summary>
Module mdlTransferData_MySQL
    ''' <summary>
    ''' Destination table name shared by the routines below. CreateTable_MySQL sets it quoted, then
    ''' strips the backticks for the combo box when not simulating. CopyTableData_MySQL and
    ''' CopyRow_MySQL recompute it, quoted, before they build their INSERT statements.
    ''' </summary>
    Public TableMySQLName As String

    ''' <summary>
    ''' Builds and runs one CREATE TABLE for the table selected in cmbAccessTables. Column names
    ''' come from lstAccessTable (0-based) and type codes from TypeAccess (1-based). It returns True
    ''' even when the CREATE itself fails, because the inner handler catches and reports that error.
    ''' It returns False only when building the statement throws, or when StopProcessing sends it to
    ''' SubReturn before the result is set.
    ''' </summary>
    Public Function CreateTable_MySQL() As Boolean
        'Created     : 26-10-2014
        'Description : Create table in MySQL
        Dim cultureinfo As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Dim Counter As Short
        Dim SQLString As String = String.Empty
        Dim SQLCreateIndex As String = String.Empty
        Dim CreateTableRst As Recordset
        Try
            With frmDBConverter
                ' A name typed in txtNewTableDestination takes priority over the source table
                ' name. Either way it passes through MySQLName with the shared AllowSpecialChars
                ' and AllowSpaces values, not the form check boxes that the copy routines read.
                If Len(.txtNewTableDestination.Text) = 0 Then
                    TableMySQLName = MySQLName(AllowSpecialChars, AllowSpaces, .cmbAccessTables.Text)
                Else
                    TableMySQLName = MySQLName(AllowSpecialChars, AllowSpaces, .txtNewTableDestination.Text)
                End If

                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message41", cultureinfo.CultureInfo)
                ' Status text is only ever appended, so txtStatus grows into a running log of the
                ' whole conversion.
                .txtStatus.Text &= msg & TableMySQLName & vbCrLf

                ' MySQLName is applied a second time to a name that is already quoted. It strips
                ' the outer backticks and wraps again, so `Orders` stays `Orders`. A reserved name
                ' already turned into `date_c` by the first call is not suffixed twice.
                SQLString = "Create Table " & SchemaNameDestination & "." & MySQLName(AllowSpecialChars, AllowSpaces, TableMySQLName) & " ("
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message42", cultureinfo.CultureInfo)
                .txtStatus.Text &= msg & vbCrLf & "-----------------------" & vbCrLf
                ' DoEvents lets the form repaint the status box here and lets other queued form
                ' events run before the statement is built.
                Application.DoEvents()
                ' Picks the set of index definitions by the exact text of cmbSrcDBtype. For a
                ' MySQL source, or for text not listed, TypeMySQLIndex keeps the entries it
                ' already holds.
                If (.cmbSrcDBtype.Text = "MS Access") Then
                    TypeMySQLIndex = TypeAccessIndex
                ElseIf (.cmbSrcDBtype.Text = "MS SQL Server") Then
                    TypeMySQLIndex = TypeSQLServerIndex
                ElseIf (.cmbSrcDBtype.Text = "MariaDB") Then
                    TypeMySQLIndex = TypeMariaDBIndex
                ElseIf (.cmbSrcDBtype.Text = "MySQL") Then
                    TypeMySQLIndex = TypeMySQLIndex
                ElseIf (.cmbSrcDBtype.Text = "Oracle") Then
                    TypeMySQLIndex = TypeOracleIndex
                ElseIf (.cmbSrcDBtype.Text = "PostgreSQL") Then
                    TypeMySQLIndex = TypePostgreSQLIndex
                ElseIf (.cmbSrcDBtype.Text = "SQLite") Then
                    TypeMySQLIndex = TypeSQLiteIndex
                End If
                ' One column per lstAccessTable entry. Item Counter pairs with TypeAccess(Counter
                ' + 1), and the same 1-based index is passed to MySQLType for the TypeAccessLength
                ' lookup.
                For Counter = 0 To .lstAccessTable.Items.Count - 1
                    Dim sFieldType As String = MySQLType(CShort(TypeAccess(Counter + 1)), Counter + 1)
                    ' MySQL cannot index a TEXT or BLOB column without a prefix length. So a
                    ' long-text column whose name appears in an index definition is created as
                    ' CHAR(255), and the user is told with a message box. The test is InStr, a
                    ' substring match, so the name only has to occur somewhere inside an entry.
                    If (sFieldType = "LONGTEXT") Or (sFieldType = "CLOB") Then
                        For i As Short = 0 To CShort(UBound(TypeMySQLIndex, 1))
                            If (InStr(TypeMySQLIndex(i), .lstAccessTable.Items.Item(Counter)) > 0) Then
                                sFieldType = "CHAR(255)"
                                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message29", cultureinfo.CultureInfo)
                                MsgBox(msg, MsgBoxStyle.Information)
                            End If
                        Next i
                    End If
                    SQLString &= MySQLName(AllowSpecialChars, AllowSpaces, .lstAccessTable.Items.Item(Counter)) & " " & sFieldType
                    'TypeAccess(Counter + 1) = 900 is a virtual auto-increment column on Access Tables without Primary Key
                    If TypeAccess(Counter + 1) = "900" Then
                        SQLString &= " NOT NULL AUTO_INCREMENT"
                    End If
                    ' No separator after the last column; each index definition appended below
                    ' brings its own leading comma.
                    If Counter = .lstAccessTable.Items.Count - 1 Then
                        SQLString = SQLString
                    Else
                        SQLString &= ", "
                    End If
                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message43", cultureinfo.CultureInfo)
                    ' The status line calls MySQLType afresh, so it shows the mapped type even
                    ' when the column was switched to CHAR(255) above.
                    .txtStatus.Text &= msg & .lstAccessTable.Items(Counter) & "/" & MySQLType(CInt(TypeAccess(Counter + 1)), Counter + 1) & vbCrLf
                Next Counter
                'Add Index definition
                If .chkCreateIndexMySQL.Checked = True Then
                    ' Index definitions are read from element 1 upward, and only when element 1 is
                    ' set. Each one is stripped of ADD, semicolons and the "),(" joints, then
                    ' appended inside the column list. For example, ADD INDEX `ix` (`a`),(`b`);
                    ' becomes INDEX `ix` (`a`,`b`).
                    If UBound(TypeMySQLIndex) > 0 AndAlso Not IsNothing(TypeMySQLIndex(1)) Then
                        For Counter = 1 To CShort(UBound(TypeMySQLIndex, 1))
                            SQLCreateIndex = TypeMySQLIndex(Counter)
                            SQLCreateIndex = Replace(SQLCreateIndex, "),(", ",")
                            SQLCreateIndex = Replace(SQLCreateIndex, "ADD ", "")
                            SQLCreateIndex = Replace(SQLCreateIndex, ";", "")
                            SQLString &= ", "
                            SQLString &= SQLCreateIndex
                        Next Counter
                    End If
                End If

                ' rdoDBtyp_0 adds no ENGINE clause, so the server default engine applies.
                ' rdoDBtyp_1 asks for MyISAM, and any other choice gives InnoDB.
                If .rdoDBtyp_0.Checked Then
                    'No engine given
                    SQLString &= ")"
                ElseIf .rdoDBtyp_1.Checked Then
                    SQLString &= ") ENGINE=MyISAM" 'MyISAM
                Else
                    SQLString &= ") ENGINE=InnoDB" 'InnoDB
                End If

                SQLString &= ";"
                ' A failed CREATE is handled here and not rethrown. The name is still registered
                ' below and the function still returns True, so CopyTables_MySQL goes on to copy
                ' data. In simulation the statement is only logged and never sent to cnn2.
                Try
                    If (SimulateConversion = False) Then
                        ' The SQL is logged before Execute, so it is on record even when Execute
                        ' throws.
                        StoreDebugInfo("SUB:  CreateTable_MySQL - SQL: ", SQLString)
                        CreateTableRst = cnn2.Execute(SQLString)
                    Else
                        msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureinfo.CultureInfo)
                        StoreDebugInfo("SUB:  CreateTable_MySQL - Message   : ", msg & SQLString)
                    End If
                    ' Leaving through SubReturn skips the assignment of True, so a stop request
                    ' makes the function return False.
                    If StopProcessing = True Then GoTo SubReturn
                Catch ex As Exception
                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message31", cultureinfo.CultureInfo)
                    Dim msg2 As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message29", cultureinfo.CultureInfo)
                    StoreDebugInfo("SUB:  CreateTable_MySQL - Message   : ", msg, msg2)
                    StoreDebugInfo("SUB:  CreateTable_MySQL - Message   : ", ex.Message)
                    If ShowErrorMsgboxes = True Then MsgBox(msg & vbCrLf & msg2 & vbCrLf & ex.Message, vbCritical)
                End Try
                ' The combo keeps the bare name without backticks. Setting its Text makes it the
                ' current destination table, which CopyTableData_MySQL uses for the INSERT when
                ' target columns are defined.
                If SimulateConversion = False Then
                    TableMySQLName = Replace(TableMySQLName, "`", "")
                    If .cmbMySQLTables.Items.Contains(TableMySQLName) = False Then
                        .cmbMySQLTables.Items.Add(TableMySQLName)
                    End If
                    .cmbMySQLTables.Text = TableMySQLName
                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message38", cultureinfo.CultureInfo)
                    .txtStatus.Text &= msg & TableMySQLName & vbCrLf
                End If
            End With
            CreateTable_MySQL = True
            Application.DoEvents()
        Catch ex As Exception
            ' Reached only when building the statement or updating the form throws. The table name
            ' in the status line is whatever TableMySQLName held at that moment.
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message28", cultureinfo.CultureInfo)
            frmDBConverter.txtStatus.Text &= msg & TableMySQLName & "." & vbCrLf
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message26", cultureinfo.CultureInfo)
            StoreDebugInfo("Function:  CreateTable_MySQL - Message   : ", msg)
            StoreDebugInfo("Function:  CreateTable_MySQL - Message   : ", ex.Message)
            If ShowErrorMsgboxes = True Then MsgBox(msg & ex.Message, vbCritical)
            CreateTable_MySQL = False
            ' Marks the run as unsuccessful for the simulation report; the flag is set whether or
            ' not the run is simulated.
            SimulateConversionSuccess = False
        End Try
SubReturn:
    End Function

    ''' <summary>
    ''' Reads the selected source table through cnn and writes one INSERT per record through cnn2,
    ''' optionally deleting the source rows afterwards. Without target columns every field is
    ''' visited in order. With them, each pass of the inner Do takes one target column and leaves
    ''' the For Each after a single field, so the source field is chosen by its position in the
    ''' target list. Errors inside the field loop are rethrown to the outer handler, which ends the
    ''' table and leaves rows already inserted in place.
    ''' </summary>
    Public Sub CopyTableData_MySQL()
        'Created     : 26-10-2014
        'Description: Read records from the source table and store them in the MySQL database.

        Dim sql, sqlTarget, sqlDelete, Fieldnames, Fieldvalues As String
        Dim acField As Field
        Dim accessRstIn, mySQLRstOut As Recordset
        Dim count1, RecNum As Integer
        Dim ValueToInsert As String = ""
        ' Declared as Object but only ever holds True or False. It also ends the per-record Do
        ' loop once the mapping walk has used the last target column.
        Dim bFoundMappingField As Object = False
        Dim dtFmt_7_121 As String = String.Empty
        Dim dtFmt_122_135 As String = String.Empty
        Dim dtFmt_123 As String = String.Empty
        Dim dtFmt_125 As String = String.Empty
        Dim sourceCulture As String = String.Empty
        Dim sourceDTfmt As String = String.Empty
        Dim SrcDBType As String = String.Empty
        Dim targetCulture As String = String.Empty
        Dim targetDTfmt As String = String.Empty
        Dim DestDBType As String = String.Empty
        Dim cultureinfo As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Try
            ' Maps the combo text to the key suffix of the DateTimeFormat_ settings. The ElseIf
            ' chain stops at its first match, so only one of the two names is rewritten. For
            ' example, an MS Access source leaves DestDBType exactly as shown in its combo.
            SrcDBType = frmDBConverter.cmbSrcDBtype.Text
            DestDBType = frmDBConverter.cmbDestDBtype.Text
            If frmDBConverter.cmbSrcDBtype.Text = "MS Access" Then
                SrcDBType = "Access"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS Access" Then
                DestDBType = "Access"
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "MS SQL Server" Then
                SrcDBType = "SQLServer"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS SQL Server" Then
                DestDBType = "SQLServer"
            End If

            ' Fills the four per-type format strings and the source and target culture and format
            ' values that every date conversion in the record loop uses.
            Call modSELFMADE.DetermineDateTimeFormat("DateTimeFormat_" & SrcDBType, "DateTimeFormat_" & DestDBType, dtFmt_7_121, dtFmt_122_135, dtFmt_123, dtFmt_125, sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)

            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message53", cultureinfo.CultureInfo)
            Dim msg1 As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message54", cultureinfo.CultureInfo)
            Dim msg2 As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message55", cultureinfo.CultureInfo)
            ' TableMySQLName still holds the name from the table step here; the INSERT target is
            ' recomputed, quoted, inside the record loop.
            frmDBConverter.txtStatus.Text &= msg & frmDBConverter.cmbAccessTables.Text & " (" & frmDBConverter.cmbSrcDBtype.Text & ") " & msg1 & TableMySQLName & " (" & frmDBConverter.cmbDestDBtype.Text & ") " & msg2 & vbCrLf & "------------------------" & vbCrLf
            Dim sCleanRowContent As String = String.Empty
            Dim bFound As Boolean = False, bCommaFound As Boolean = False
            Dim iBracketCounter As Short = 0
            ' Mapping lists sized by MaxNoOfAttr. The search below reads MappingItem from index 1
            ' and stops at the first empty entry.
            Dim MappingItem(MaxNoOfAttr), MappingItemName(MaxNoOfAttr) As String
            Dim sSourceColumns, sTargetColumns, sTmpRowContent, sTmpCol, sTmpRowContentCol As String
            sSourceColumns = String.Empty : sTargetColumns = String.Empty : sTmpRowContent = String.Empty
            sTmpCol = String.Empty : sTmpRowContentCol = String.Empty

            ' The mapping entries and the comma-separated source and target column lists come from
            ' this call. When the two lists are equal, or the target list is empty, no column
            ' mapping is applied.
            Call InitMappingVariables(MappingItem, MappingItemName, sSourceColumns, sTargetColumns, frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text, bFound)

            ' The source query is built from sSourceColumns. The delete step later rebuilds it
            ' with * to reach the same table.
            sql = retrieveDataFromSourceTable(sSourceColumns, SchemaNameSource, frmDBConverter.cmbSrcDBtype.Text, frmDBConverter.cmbAccessTables.Text)

            '******************************************************
            StoreDebugInfo("SUB:  CopyTableData_MySQL - SQL: ", sql)
            accessRstIn = cnn.Execute(sql)

            ' StopProcessing is checked after each executed statement. It leaves through SubReturn
            ' without any further status output.
            If StopProcessing = True Then GoTo SubReturn
            ' In simulation the source is still read and every INSERT is still built; only the
            ' writes to cnn2 are skipped.
            If (SimulateConversion = True) Then
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureinfo.CultureInfo)
                StoreDebugInfo("SUB:  CopyTableData_MySQL - Message   : ", msg & sql)
            End If

            ' An empty source inserts nothing. Because the recordset is then at EOF, the optional
            ' delete step further down still runs.
            If accessRstIn.EOF = False Then
                With accessRstIn
                    RecNum = 1
                    ' One pass per source record. RecNum numbers the records for the status box
                    ' and status bar, starting at 1.
                    Do
                        msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message52", cultureinfo.CultureInfo)
                        frmDBConverter.txtStatus.Text &= msg & RecNum & vbCrLf & "------------" & vbCrLf
                        ' Recomputed for every record. Without target columns the name comes from
                        ' txtNewTableDestination or, if that is empty, the source table. With
                        ' target columns it is the table chosen in cmbMySQLTables. The form check
                        ' boxes are used here, unlike the shared flags used by CreateTable_MySQL.
                        TableMySQLName = MySQLName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, If(sTargetColumns = "", If(frmDBConverter.txtNewTableDestination.Text = "", frmDBConverter.cmbAccessTables.Text, frmDBConverter.txtNewTableDestination.Text), frmDBConverter.cmbMySQLTables.Text))
                        ' count1 is the 0-based position of the field about to be read. It is
                        ' advanced once per field, so after the advance it equals that field's
                        ' 1-based TypeAccess index.
                        count1 = 0
                        sqlTarget = "Insert into " & SchemaNameDestination & "." & TableMySQLName
                        Fieldnames = " ("
                        Fieldvalues = " values ("

                        ' Mapping mode. Both flags and the working copy of the target list are
                        ' reset for every record, because the walk below overwrites
                        ' sTmpRowContent.
                        If sSourceColumns <> sTargetColumns And sTargetColumns <> "" Then
                            bFoundMappingField = True
                            bFound = True
                            sTmpRowContent = sTargetColumns

                        End If
                        ' Runs once without mapping. With mapping it repeats, one field per pass,
                        ' until the walk reaches the last target column and clears
                        ' bFoundMappingField.
                        Do
                            For Each acField In .Fields
                                ' Finds the next unused target column. Names already handled have
                                ' been replaced by XXX in sTmpRowContent, so the loop skips XXX
                                ' parts and stops at the first real name, leaving count1 at its
                                ' 0-based position. For the list a,b,c: the first pass yields a at
                                ' 0 and leaves XXX,b,c. The second yields b at 1 and leaves
                                ' XXX,XXX,c. The third yields c at 2 and clears
                                ' bFoundMappingField, because no comma remains.
                                If bFoundMappingField Then
                                    sTmpCol = sTmpRowContent
                                    sTmpRowContentCol = sTmpRowContent
                                    count1 = -1
                                    ' The second condition forces at least one step on the first
                                    ' pass, when sTmpCol still holds the whole list and so
                                    ' contains no XXX.
                                    Do Until InStr(sTmpCol, "XXX") = 0 And sTmpRowContentCol <> sTargetColumns
                                        If InStr(sTmpRowContentCol, ",") > 0 Then
                                            sTmpCol = Left(sTmpRowContentCol, InStr(sTmpRowContentCol, ",") - 1)
                                            sTmpRowContentCol = Mid(sTmpRowContentCol, InStr(sTmpRowContentCol, ",") + 1)
                                        Else
                                            sTmpCol = sTmpRowContentCol
                                            sTmpRowContentCol = String.Empty
                                            bFoundMappingField = False
                                        End If
                                        count1 = count1 + 1
                                        sTmpRowContent = Replace(sTmpRowContent, sTmpCol, "XXX")
                                    Loop
                                End If
                                Try

                                    ' A null becomes an empty string and skips all cleaning and
                                    ' date handling. The value written later depends on the field
                                    ' type, and for most types it is NULL.
                                    If IsDBNull(.Fields(count1).Value()) Then
                                        ValueToInsert = ""
                                        count1 = count1 + 1

                                    Else
                                        ' Long binary content is not copied; the text 0 is written
                                        ' in its place.
                                        If .Fields(count1).Type() = DataTypeEnum.adLongVarBinary Then
                                            'if column is of type BLOB/Memo in MySQL then select the first byte only as empty field
                                            ValueToInsert = CStr(0)
                                        Else
                                            ValueToInsert = NonNull(.Fields(count1).Value())
                                            'make sure that the value of the field is allowed.
                                            If ValueToInsert <> "" Then
                                                ' Doubling single quotes keeps the value inside the
                                                ' quoted literal built below. Chr(18) and NUL
                                                ' characters are removed from the text sent to the
                                                ' server.
                                                ValueToInsert = Replace(ValueToInsert, "'", "''")
                                                ValueToInsert = Replace(ValueToInsert, Chr(18), " ")
                                                ValueToInsert = Replace(ValueToInsert, vbNullChar, "")
                                                ' Non-string values that came out with a decimal
                                                ' comma get a dot, so 4,5 becomes 4.5. String values
                                                ' keep their commas.
                                                If Not TypeOf .Fields(count1).Value() Is String Then ValueToInsert = Replace(ValueToInsert, ",", ".") 'str="(4,5)" ok=Replace(str,",",".")
                                            End If
                                        End If
                                        ' MySQL reads a backslash in a quoted string as an escape
                                        ' character by default, so each one is doubled to arrive
                                        ' unchanged.
                                        If InStr(ValueToInsert, "\") > 0 Then
                                            ValueToInsert = Replace(ValueToInsert, "\", "\\")
                                        End If
                                        ' From here on, count1 is the 1-based TypeAccess index of
                                        ' this field, and .Fields(count1 - 1) is the field itself.
                                        count1 = count1 + 1
                                        ' The column keeps its own type: a value taken as a date below is converted as one.
                                        Dim TypeOfColumn As String = TypeAccess(count1)
                                        ' Only columns whose code is not already one of the date
                                        ' codes are tested. DateTime.TryParse uses the current
                                        ' culture, so whether a given text counts as a date
                                        ' depends on the machine settings.
                                        If ChangeTimestamp2TextColumnFormat And Not (TypeAccess(count1) = 121 Or TypeAccess(count1) = 122 Or TypeAccess(count1) = 123 Or TypeAccess(count1) = 124 Or TypeAccess(count1) = 7 Or TypeAccess(count1) = 135) Then
                                            If DateTime.TryParse(ValueToInsert, Nothing) Then
                                                TypeAccess(count1) = 122
                                                StoreDebugInfo("SUB:  CopyTableData_MySQL - Valid date: ", ValueToInsert)
                                            Else
                                                StoreDebugInfo("SUB:  CopyTableData_MySQL - Invalid date: ", ValueToInsert)
                                            End If
                                        End If
                                        ValueToInsert = mdlMainSubs.ConvDateFromSource2Targetformat(ValueToInsert, CDbl(TypeAccess(count1)), sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)
                                        ' Only non-empty values without a space are reformatted. A
                                        ' value holding a date and a time separated by a space
                                        ' keeps the text ConvDateFromSource2Targetformat returned.
                                        ' Slashes become dots before CDate, so 31/12/2020 is
                                        ' parsed as 31.12.2020.
                                        If Len(ValueToInsert) > 0 And InStr(ValueToInsert, " ") = 0 Then
                                            ' Each type code picks its format string. Code 124
                                            ' shares the format of 7 and 121, and 135 shares the
                                            ' format of 122.
                                            If TypeAccess(count1) = 7 Or TypeAccess(count1) = 121 Then
                                                ValueToInsert = Replace(ValueToInsert, "/", ".")
                                                ValueToInsert = DateRemoveGarbage(ValueToInsert)
                                                ValueToInsert = Format(CDate(ValueToInsert), dtFmt_7_121)
                                            ElseIf TypeAccess(count1) = 122 Or TypeAccess(count1) = 135 Then
                                                ValueToInsert = Replace(ValueToInsert, "/", ".")
                                                ValueToInsert = DateRemoveGarbage(ValueToInsert)
                                                ValueToInsert = Format(CDate(ValueToInsert), dtFmt_122_135)
                                            ElseIf TypeAccess(count1) = 123 Then
                                                ValueToInsert = Replace(ValueToInsert, "/", ".")
                                                ValueToInsert = DateRemoveGarbage(ValueToInsert)
                                                ValueToInsert = Format(CDate(ValueToInsert), dtFmt_123)
                                            ElseIf TypeAccess(count1) = 124 Then
                                                ValueToInsert = Replace(ValueToInsert, "/", ".")
                                                ValueToInsert = DateRemoveGarbage(ValueToInsert)
                                                ValueToInsert = Format(CDate(ValueToInsert), dtFmt_7_121)
                                            ElseIf TypeAccess(count1) = 125 Then
                                                ValueToInsert = Replace(ValueToInsert, "/", ".")
                                                ValueToInsert = DateRemoveGarbage(ValueToInsert)
                                                ValueToInsert = Format(CDate(ValueToInsert), dtFmt_125)
                                            End If
                                        End If
                                        ' Writing the saved code back matters because TypeAccess
                                        ' is shared state, read by every later record and by
                                        ' CreateTable_MySQL.
                                        TypeAccess(count1) = TypeOfColumn

                                    End If
                                    ' When cmbMappingName shows the localized Expression7 text,
                                    ' the mapping search is skipped and bFound keeps whatever
                                    ' value it already had.
                                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression7", cultureinfo.CultureInfo)
                                    If frmDBConverter.cmbMappingName.Text <> msg Then
                                        ' Scans the mapping entries from 1 up to the first empty
                                        ' one, matching the name of the field just processed by
                                        ' substring. A matching entry sets bFound, and bCommaFound
                                        ' if the entry joins several columns with commas. A
                                        ' non-matching entry clears bFound and the scan continues,
                                        ' so bFound ends False when entries were checked and none
                                        ' matched.
                                        For i As Short = 1 To CShort(UBound(MappingItem, 1))
                                            If MappingItem(i) = String.Empty Then
                                                Exit For
                                            Else
                                                'is entry field in MappingList
                                                If (InStr(MappingItem(i), accessRstIn.Fields(count1 - 1).Name) > 0) Then
                                                    bFound = True
                                                    If InStr(MappingItem(i), ",") > 0 Then
                                                        Dim sTmpItem As String = MappingItem(i)
                                                        ' On the first field of a comma entry,
                                                        ' iBracketCounter is set to the number of parts, so
                                                        ' a,b gives 2 and a,b,c gives 3. Each later matching
                                                        ' field of that entry counts it down by one.
                                                        If iBracketCounter = 0 Then
                                                            Do While InStr(sTmpItem, ",") <> 0
                                                                sTmpItem = Mid(sTmpItem, InStr(sTmpItem, ",") + 1)
                                                                iBracketCounter = iBracketCounter + 1
                                                                If InStr(sTmpItem, ",") = 0 Then
                                                                    iBracketCounter = iBracketCounter + 1
                                                                End If
                                                            Loop
                                                        Else
                                                            iBracketCounter = iBracketCounter - 1
                                                        End If
                                                        bCommaFound = True
                                                    Else
                                                        bCommaFound = False
                                                    End If
                                                    Exit For
                                                Else
                                                    bFound = False
                                                End If
                                            End If
                                        Next i
                                    End If
                                    'Check if rowitem should be imported
                                    If bFound = True Then
                                        ' Group handling relies on And binding tighter than Or.
                                        ' While more than one part remains, the field name is
                                        ' written and a quoted value opened. The last part, at
                                        ' counter 1, is added to that same value after a space and
                                        ' then closed. For a two-part group holding ab and cd, the
                                        ' target column receives 'ab cd'.
                                        If bCommaFound = False Or iBracketCounter > 1 And bCommaFound = True Then
                                            ' sTmpCol is only set by the mapping walk, so a
                                            ' non-empty value means the target name comes from the
                                            ' target list rather than from the source field.
                                            If sTmpCol <> "" Then
                                                'Mapped column: use the column name from the mapping
                                                Fieldnames = Fieldnames & MySQLName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, sTmpCol)
                                            Else 'all other normal cases
                                                Fieldnames = Fieldnames & MySQLName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, accessRstIn.Fields(count1 - 1).Name)
                                            End If
                                            ' Values are opened here and closed further down.
                                            ' Booleans go unquoted. Dates, timestamps and
                                            ' ungrouped nulls become an opened quote or NULL.
                                            ' Empty integers become '0, and everything else an
                                            ' opened quote. Because And binds tighter than Or, Not
                                            ' bCommaFound limits only the null test.
                                            If .Fields(count1 - 1).Type = DataTypeEnum.adBoolean And Not IsDBNull(.Fields(count1 - 1).Value) Then
                                                Fieldvalues &= ValueToInsert.Trim
                                            ElseIf .Fields(count1 - 1).Type = DataTypeEnum.adDate Or .Fields(count1 - 1).Type = DataTypeEnum.adDBTimeStamp Or IsDBNull(.Fields(count1 - 1).Value) And Not bCommaFound Then
                                                If ValueToInsert.Trim.Length > 0 Then
                                                    Fieldvalues &= "'" & ValueToInsert.Trim
                                                Else
                                                    Fieldvalues &= "NULL"
                                                End If
                                            ElseIf .Fields(count1 - 1).Type = DataTypeEnum.adInteger Then
                                                If ValueToInsert.Trim.Length = 0 Then
                                                    Fieldvalues &= "'0"
                                                Else
                                                    Fieldvalues &= "'" & ValueToInsert.Trim
                                                End If
                                            Else
                                                Fieldvalues &= "'" & ValueToInsert.Trim
                                            End If

                                        ElseIf iBracketCounter > 0 And bCommaFound = True Then

                                            ' A later part of a group is appended after a space
                                            ' and without a quote, so it lands inside the literal
                                            ' opened by the first part.
                                            If .Fields(count1 - 1).Type = DataTypeEnum.adBoolean Then
                                                Fieldvalues &= ValueToInsert.Trim
                                            ElseIf .Fields(count1 - 1).Type = DataTypeEnum.adDate Or .Fields(count1 - 1).Type = DataTypeEnum.adDBTimeStamp Then
                                                If ValueToInsert.Trim.Length > 0 Then
                                                    Fieldvalues &= " " & ValueToInsert.Trim
                                                Else
                                                    Fieldvalues &= "NULL"
                                                End If
                                            ElseIf .Fields(count1 - 1).Type = DataTypeEnum.adInteger Then
                                                If ValueToInsert.Trim.Length = 0 Then
                                                    Fieldvalues &= " 0"
                                                Else
                                                    Fieldvalues &= " " & ValueToInsert.Trim
                                                End If
                                            Else
                                                Fieldvalues &= " " & ValueToInsert.Trim
                                            End If

                                        End If

                                        ' Closing happens for ungrouped fields and for the last
                                        ' part of a group; the counter is also reset there, ready
                                        ' for the next entry.
                                        If iBracketCounter = 0 Or iBracketCounter <= 1 And bCommaFound = True Then
                                            iBracketCounter = 0

                                            ' count1 equal to the field count means this is the
                                            ' last recordset field. Both lists are closed with a
                                            ' bracket, and the value gets a closing quote wherever
                                            ' one was opened; other fields get a separator
                                            ' instead. For fields a and b holding 1 and x, the
                                            ' lists become (`a`,`b`) and values ('1','x').
                                            If count1 = .Fields.Count Then
                                                'Last record, so don't add a comma
                                                If Right(Fieldnames, 1) = "`" Then Fieldnames = Mid(Fieldnames, 1, Fieldnames.Length - 1)
                                                Fieldnames &= "`)"
                                                If .Fields(count1 - 1).Type = DataTypeEnum.adBoolean And Not IsDBNull(.Fields(count1 - 1).Value) Then
                                                    Fieldvalues &= ")"
                                                ' A value written as NULL opened no quote, so only
                                                ' the bracket is added.
                                                ElseIf .Fields(count1 - 1).Type = DataTypeEnum.adDate Or .Fields(count1 - 1).Type = DataTypeEnum.adDBTimeStamp Or IsDBNull(.Fields(count1 - 1).Value) And Not bCommaFound Then
                                                    If ValueToInsert.Trim.Length > 0 Then
                                                        Fieldvalues &= "')"
                                                    Else
                                                        Fieldvalues &= ")"
                                                    End If
                                                Else
                                                    Fieldvalues &= "')"
                                                End If
                                            Else
                                                If Right(Fieldnames, 1) = "`" Then Fieldnames = Mid(Fieldnames, 1, Fieldnames.Length - 1)
                                                Fieldnames &= "`,"
                                                If .Fields(count1 - 1).Type = DataTypeEnum.adBoolean And Not IsDBNull(.Fields(count1 - 1).Value) Then
                                                    ' SQLaddString appends the separator and calls
                                                    ' Debugger.Break if the text comes back unchanged.
                                                    Fieldvalues = SQLaddString(Fieldvalues, ",")
                                                ElseIf .Fields(count1 - 1).Type = DataTypeEnum.adDate Or .Fields(count1 - 1).Type = DataTypeEnum.adDBTimeStamp Or IsDBNull(.Fields(count1 - 1).Value) And Not bCommaFound Then
                                                    If ValueToInsert.Trim.Length > 0 Then
                                                        Fieldvalues = SQLaddString(Fieldvalues, "',")
                                                    Else
                                                        Fieldvalues &= ","

                                                    End If
                                                Else
                                                    Fieldvalues = SQLaddString(Fieldvalues, "',")
                                                End If
                                            End If
                                        End If

                                    End If
                                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message47", cultureinfo.CultureInfo)
                                    frmDBConverter.txtStatus.Text &= "   " & count1 & msg & vbCrLf
                                    ' In mapping mode only one field is handled per For Each pass;
                                    ' the outer Do starts the next pass at the next target
                                    ' position.
                                    If sSourceColumns <> sTargetColumns And sTargetColumns <> "" Then Exit For
                                Catch ex As Exception
                                    ' Rethrown so that a failing field abandons the table at the
                                    ' outer handler instead of sending a partial INSERT.
                                    Throw
                                End Try
                            Next acField
                        Loop Until bFoundMappingField = False
CopyNextRecord:
                        msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message48", cultureinfo.CultureInfo)
                        frmDBConverter.txtStatus.Text &= "SQL-String OK!" & vbCrLf & msg & vbCrLf
                        ' A last field left out of the mapping leaves both lists open after a comma.
                        If Right(Fieldnames, 1) = "," Then Fieldnames = Left(Fieldnames, Fieldnames.Length - 1) & ")"
                        If Right(Fieldvalues, 1) = "," Then Fieldvalues = Left(Fieldvalues, Fieldvalues.Length - 1) & ")"
                        ' Table, name list and value list are joined into one statement, for
                        ' example Insert into <schema>.`T` (`a`,`b`) values ('1','x'); with the
                        ' schema taken from SchemaNameDestination.
                        sql = sqlTarget & Fieldnames & Fieldvalues & ";"
                        'Statement for debugging purposes only
                        Debug.WriteLine(sql)
                        If (SimulateConversion = False) Then
                            StoreDebugInfo("SUB:  CopyTableData_MySQL - SQL: ", sql)
                            ' Each INSERT is executed on its own, so rows sent before a later
                            ' failure stay in the destination.
                            mySQLRstOut = cnn2.Execute(sql)
                        Else
                            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureinfo.CultureInfo)
                            StoreDebugInfo("SUB:  CopyTableData_MySQL - Message   : ", msg & sql)
                        End If
                        If StopProcessing = True Then GoTo SubReturn
                        msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message49", cultureinfo.CultureInfo)
                        frmDBConverter.txtStatus.Text &= msg & vbCrLf
                        ' The cursor moves only after the insert, so a stop request leaves the
                        ' current record as the last one written.
                        accessRstIn.MoveNext()
                        RecNum = RecNum + 1
                        'Display record count in StatusBar
                        msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message50", cultureinfo.CultureInfo)
                        ' RecNum has just been advanced, so the status bar count runs one ahead of
                        ' the records written: after the first record it shows 2.
                        frmDBConverter.StatusBar1.Panels(2).Text = RecNum & " " & msg
                        Application.DoEvents()

                        ' With LicCheck False the loop ends after the first record. The recordset
                        ' is then not at EOF, so the delete step below is skipped.
                        If LicCheck = False And RecNum = 2 Then Exit Do
                    Loop Until accessRstIn.EOF
                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message51", cultureinfo.CultureInfo)
                    ' RecNum was advanced past the last record, hence the minus one.
                    frmDBConverter.txtStatus.Text &= msg & vbCrLf & vbCrLf & "Total : " & (RecNum - 1) & " record copied." & vbCrLf
                End With
            End If
            ' Source rows are deleted only when the option is set and the recordset was read to
            ' EOF; any early exit from the loop leaves them untouched.
            If frmDBConverter.optDataDelete.Checked And accessRstIn.EOF Then
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message39", cultureinfo.CultureInfo)
                frmDBConverter.txtStatus.Text &= msg & vbCrLf & "-------------" & vbCrLf
                ' The delete statement is the source SELECT rebuilt with * and with its Select *
                ' from prefix swapped for Delete from. It depends on retrieveDataFromSourceTable
                ' producing that exact text.
                sqlDelete = Replace(retrieveDataFromSourceTable("*", SchemaNameSource, frmDBConverter.cmbSrcDBtype.Text, frmDBConverter.cmbAccessTables.Text), "Select * from", "Delete from")
                '******************************************************
                If (SimulateConversion = False) Then
                    StoreDebugInfo("SUB:  CopyTableData_MySQL - SQL: ", sqlDelete)
                    accessRstIn = cnn.Execute(sqlDelete)
                Else
                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureinfo.CultureInfo)
                    StoreDebugInfo("SUB:  CopyTableData_MySQL - Message   : ", msg & sqlDelete)
                End If
                '******************************************************
                If StopProcessing = True Then GoTo SubReturn
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message40", cultureinfo.CultureInfo)
                frmDBConverter.txtStatus.Text &= msg & vbCrLf & "-------------" & vbCrLf
            End If

        Catch ex As Exception
            ' Every failure in the copy, including field errors rethrown from the loop, is logged
            ' and shown here and marks the run unsuccessful. The caller gets no result, since this
            ' is a Sub.
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cultureinfo.CultureInfo)
            StoreDebugInfo("SUB:  CopyTableData_MySQL - Message   : ", msg)
            StoreDebugInfo("SUB:  CopyTableData_MySQL - Message   : ", ex.Message)
            If ShowErrorMsgboxes = True Then MsgBox(msg & ex.Message, vbCritical)
            SimulateConversionSuccess = False
        End Try
SubReturn:
    End Sub

    ''' <summary>
    ''' Appends a fragment to a statement being built. If the text comes out unchanged, which
    ''' happens only for an empty or Nothing fragment, it lets pending form events run and calls
    ''' Debugger.Break.
    ''' </summary>
    Private Function SQLaddString(ByVal SqlString As String, ByVal SqlFragm As String) As String
        Dim sTmp As String = SqlString
        SqlString = SqlString & SqlFragm
        If sTmp = SqlString Then
            Application.DoEvents()
            Debugger.Break()
        End If
        Return SqlString
    End Function

    ''' <summary>
    ''' Maps a TypeAccess code to the MySQL column type used in CREATE TABLE. The VARCHAR cases take
    ''' their length from TypeAccessLength at the given 1-based index, and any code not listed
    ''' becomes LONGTEXT. For example, code 202 with a stored length of 50 gives VARCHAR(50). Code
    ''' 900 gives INT, to which CreateTable_MySQL adds NOT NULL AUTO_INCREMENT.
    ''' </summary>
    Private Function MySQLType(ByRef iTypeAccess As Short, ByVal TypeAccessIndex As Short) As String
        'Created     : 26-10-2014
        'Description : Translate Access dataTypes into MySQL dataTypes
        Select Case iTypeAccess
            Case 900 'Autonumber Virtual used in Access Tables without Prim Key to ident the Record Nummer for By export
                MySQLType = "INT"
            Case 17
                MySQLType = "CHAR(255)" 'Guid
            Case 2 'SmallInt
                MySQLType = "SMALLINT"
            Case 3 'int
                MySQLType = "INT"
            Case 4 'SINGLE
                MySQLType = "FLOAT"
            Case 5 'DOUBLE
                MySQLType = "DOUBLE"
            Case 72
                MySQLType = "CHAR(38)" 'Guid, as its text {...}
            Case 131 'DECIMAL (precision 28-38, scale 0-38.)
                MySQLType = "DOUBLE"
            Case 202 'varchar
                MySQLType = "VARCHAR(" & TypeAccessLength(TypeAccessIndex) & ")"
            Case 203 'longtext
                MySQLType = "LONGTEXT"
            Case 7 'Timestamp
                MySQLType = "DATETIME"
            Case 6 'Currency
                MySQLType = "VARCHAR(255)"
            Case 11 'bit (boolean)
                MySQLType = "TINYINT"
            Case 200 'varchar
                MySQLType = "VARCHAR(" & TypeAccessLength(TypeAccessIndex) & ")"
            Case 205 'longtext
                MySQLType = "LONGTEXT"
            Case 121 'DateTimeFormat_Date
                MySQLType = "DATE"
            Case 122 'DateTimeFormat_DateTime
                MySQLType = "DATETIME"
            ' Codes 123 and 125 become text columns, so their values are stored as the strings
            ' produced by dtFmt_123 and dtFmt_125 rather than as MySQL dates.
            Case 123
                MySQLType = "CHAR(50)"
            Case 124
                MySQLType = "DATETIME"
            Case 125
                MySQLType = "CHAR(50)"
            Case 135 'DateTimeFormat_smallDateTime
                MySQLType = "DATETIME"
            Case Else ' All other candidates
                MySQLType = "LONGTEXT"
        End Select
    End Function

    ''' <summary>
    ''' Returns the nullability clause for column NumOfEl from TypeAccessNullable: NOT NULL when the
    ''' flag is True, default NULL otherwise. It shows the result in a message box on every call.
    ''' </summary>
    Private Function FindNullable(ByRef NumOfEl As Short) As String
        'Moet nullable op datatype gezet worden op ja.
        Dim rtn As Object
        If TypeAccessNullable(NumOfEl) Then
            rtn = "NOT NULL"

        Else 'nullable is false
            rtn = "default NULL"
        End If
        MsgBox(rtn, vbInformation)
        Return rtn
    End Function

    ''' <summary>
    ''' Turns a raw name into a quoted MySQL identifier. Unless allowed, spaces and the characters -
    ''' ( ) : ; become underscores, and a listed reserved word gets _c appended. Outer backticks are
    ''' removed, inner ones doubled, and the result is wrapped in backticks. Order Date becomes
    ''' `Order_Date` and date becomes `date_c`. Running it again on its own output returns the same
    ''' text, as happens in CreateTable_MySQL.
    ''' </summary>
    Private Function MySQLName(ByVal AllowSpecialChars As Boolean, ByVal AllowSpaces As Boolean, ByVal tmp As Object) As Object

        'Removes blanks etc. from the field name
        'Vervangt gevaarlijke tekens in tabelnamen en kolomnamen.
        ' For MySQL, change "-" and " " to "_"

        ' Change spaces
        If AllowSpaces = False Then
            tmp = Replace(tmp, " ", "_")
        End If

        ' Change special chars
        If AllowSpecialChars = False Then
            tmp = Replace(tmp, "-", "_")
            tmp = Replace(tmp, "(", "_")
            tmp = Replace(tmp, ")", "_")
            tmp = Replace(tmp, ":", "_")
            tmp = Replace(tmp, ";", "_")
        End If

        If ReservedWords(tmp) = False Then
            tmp = tmp & "_c"
        End If

        ' Remove wrapping if any
        If Left(tmp, 1) = "`" Then tmp = Mid(tmp, 2)
        If Right(tmp, 1) = "`" Then tmp = Mid(tmp, 1, tmp.length - 1)

        ' Double any backtick inside the name (names that are already doubled stay as they are)
        tmp = Replace(Replace(tmp, "``", "`"), "`", "``")

        ' Add wrap
        tmp = "`" & tmp & "`"
        Return tmp

    End Function

    ''' <summary>
    ''' Returns False when the lower-cased name is one of the listed words, True otherwise. The
    ''' whole name is compared, so datetime matches but date_of_birth does not.
    ''' </summary>
    Private Function ReservedWords(ByRef strTemp) As Boolean
        'Veranderd van string in object
        Dim blnTemp As Boolean = True
        Select Case LCase(strTemp)
            Case "int", "bigint", "update", "null", "not null", "set",
                 "select", "float", "double", "date", "datetime", "default"
                blnTemp = False
        End Select
        Return blnTemp

    End Function
    ''' <summary>
    ''' Runs CREATE DATABASE with the name exactly as given, unquoted. On success it reconnects the
    ''' destination to the new database through the form's disconnect and connect handlers. A blank
    ''' name returns False without running anything. In simulation the statement is only logged,
    ''' SchemaNameDestination is set to the new name, and the function returns True without
    ''' reconnecting.
    ''' </summary>
    Public Function CreateDB_MySQL(ByVal NewDBMySQLName As String) As Boolean
        'Created     : 05-11-2023
        'Description : Create MySQL database
        Dim cultureinfo As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Dim SQLString As String
        Dim Rst As Recordset = Nothing
        Dim DestDBType As String
        Try
            If Not (Trim(NewDBMySQLName) = "") Then
                SQLString = "CREATE DATABASE " & NewDBMySQLName
                'Create DB in cnnMySQL
                If (SimulateConversion = False) Then
                    StoreDebugInfo("SUB:  CreateDB_MySQL - SQL: ", SQLString)
                    Rst = cnn2.Execute(SQLString)
                Else
                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureinfo.CultureInfo)
                    StoreDebugInfo("SUB:  CreateDB_MySQL - Message   : ", msg & SQLString)
                End If
                '******************************************************
                If StopProcessing = True Then GoTo SubReturn
                CreateDB_MySQL = True 'Database created
                ' The GoTo leaves the Try block, so the Finally block still runs.
                If SimulateConversion Then SchemaNameDestination = NewDBMySQLName : GoTo SubReturn
                ' The destination type, DSN and password are read before the disconnect handler
                ' runs and written back before connecting. The reconnect therefore uses the same
                ' settings, with txtDestDBName set to the new database.
                DestDBType = frmDBConverter.cmbDestDBtype.Text
                Dim DestDSN As String = frmDBConverter.cmbDestDSN.Text
                Dim DestPWD As String = frmDBConverter.txtPasswordDestination.Text
                'Close Active connection
                frmDBConverter.cmdDisconnectDestDB_Click(frmDBConverter.cmdDisconnectDestDB, New System.EventArgs())
                'Reconnect to the new DB
                frmDBConverter.cmbDestDBtype.Text = DestDBType
                frmDBConverter.cmbDestDSN.Text = DestDSN
                frmDBConverter.txtPasswordDestination.Text = DestPWD
                frmDBConverter.txtDestDBName.Text = NewDBMySQLName
                frmDBConverter.cmdConnectDestDB_Click(frmDBConverter.cmdConnectDestDB, New System.EventArgs())
            Else
                CreateDB_MySQL = False 'Database not created
            End If
        Catch ex As Exception
            CreateDB_MySQL = False
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cultureinfo.CultureInfo)
            StoreDebugInfo("Function:  CreateDB_MySQL - Message   : ", msg)
            StoreDebugInfo("Function:  CreateDB_MySQL - Message   : ", ex.Message)
            If ShowErrorMsgboxes = True Then MsgBox(msg & ex.Message, vbCritical)
            SimulateConversionSuccess = False
        Finally
            ' Closes the recordset only when Execute returned one that is open; in simulation it
            ' stays Nothing.
            If Not IsNothing(Rst) AndAlso Rst.State = ObjectStateEnum.adStateOpen Then Rst.Close()
        End Try
SubReturn:
    End Function

    ''' <summary>
    ''' Copies each table listed in cmbAccessTables. Selecting an index makes that table the current
    ''' source for CreateTable_MySQL and CopyTableData_MySQL, and data is copied only when the table
    ''' step returns True. With LicCheck False only the first table is handled.
    ''' </summary>
    Public Sub CopyTables_MySQL()
        'Created     : 26-10-2014
        'Description : Create every source table in MySQL and copy its data
        Dim cultureinfo As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Try
            Dim x As Short
            With frmDBConverter
                For x = 0 To .cmbAccessTables.Items.Count - 1
                    ' The For bound is evaluated once when the loop starts, so the count is
                    ' checked again in case the list has shrunk meanwhile.
                    If x > .cmbAccessTables.Items.Count - 1 Then Exit For
                    If LicCheck = False And x = 1 Then Exit For
                    .cmbAccessTables.SelectedIndex = x
                    If (CreateTable_MySQL()) = True Then
                        CopyTableData_MySQL()
                        ' Both data grids are cleared after each copied table.
                        ClearDataGrid(.gridData)
                        ClearDataGrid(.gridDataMySQL)
                        Application.DoEvents()
                    End If
                Next
            End With
        Catch ex As Exception
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cultureinfo.CultureInfo)
            StoreDebugInfo("SUB:  CopyTables_MySQL - Message   : ", msg)
            StoreDebugInfo("SUB:  CopyTables_MySQL - Message   : ", ex.Message)
            If ShowErrorMsgboxes = True Then MsgBox(msg & ex.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Builds and runs one INSERT for the grid's current row, reading values from the DataTable
    ''' behind gridData instead of a recordset. Value cleaning, date conversion, the mapping walk
    ''' and group handling follow CopyTableData_MySQL. Type decisions use TypeAccess codes rather
    ''' than field types, and all columns are visited in a single pass. It returns True once the
    ''' statement is executed or logged, and False on an error or a stop request.
    ''' </summary>
    Public Function CopyRow_MySQL() As Boolean
        'Inserts current displayed row into the destination table
        Dim cultureinfo As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim sqlTarget, Fieldnames, Fieldvalues As String
        Dim RowData As Object
        Dim iCol, count1 As Integer
        Dim mySQLRstOut As Recordset
        Dim Dt As DataTable
        Dim Dr As DataRow
        Dim Dc As DataColumn
        Dim dtFmt_7_121 As String = String.Empty
        Dim dtFmt_122_135 As String = String.Empty
        Dim dtFmt_123 As String = String.Empty
        Dim dtFmt_125 As String = String.Empty
        Dim sourceCulture As String = String.Empty
        Dim sourceDTfmt As String = String.Empty
        Dim SrcDBType As String = String.Empty
        Dim targetCulture As String = String.Empty
        Dim targetDTfmt As String = String.Empty
        Dim DestDBType As String = String.Empty
        Dim bFoundMappingField As Object = False
        Dim sTmpRowContent As String = String.Empty
        Dim sTmpCol As String = String.Empty, sTmpRowContentCol As String = String.Empty
        Try
            ' Same key mapping as in CopyTableData_MySQL, with the same first-match rule.
            SrcDBType = frmDBConverter.cmbSrcDBtype.Text
            DestDBType = frmDBConverter.cmbDestDBtype.Text
            If frmDBConverter.cmbSrcDBtype.Text = "MS Access" Then
                SrcDBType = "Access"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS Access" Then
                DestDBType = "Access"
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "MS SQL Server" Then
                SrcDBType = "SQLServer"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS SQL Server" Then
                DestDBType = "SQLServer"
            End If
            Call modSELFMADE.DetermineDateTimeFormat("DateTimeFormat_" & SrcDBType, "DateTimeFormat_" & DestDBType, dtFmt_7_121, dtFmt_122_135, dtFmt_123, dtFmt_125, sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)

            count1 = 0
            Fieldnames = " ("
            Fieldvalues = " values ("
            With frmDBConverter

                'Determine if rowValue should be added to Insert Statement
                'This depends if there is a valid mappingfield selected
                'or that there is no mapping at all
                Dim sCleanRowContent As String = String.Empty
                Dim bFound As Boolean = False, bCommaFound As Boolean = False
                Dim iBracketCounter As Short = 0
                Dim MappingItem(MaxNoOfAttr), MappingItemName(MaxNoOfAttr) As String
                Dim sSourceColumns, sTargetColumns As String
                sSourceColumns = String.Empty : sTargetColumns = String.Empty
                Call InitMappingVariables(MappingItem, MappingItemName, sSourceColumns, sTargetColumns, frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text, bFound)
                ' Without target columns the table is named after the source table. Unlike the
                ' per-record name in CopyTableData_MySQL, txtNewTableDestination is not consulted
                ' here.
                TableMySQLName = MySQLName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, If(sTargetColumns = "", frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text))
                sqlTarget = "Insert into " & SchemaNameDestination & "." & TableMySQLName

                ' CType throws if the grid is bound to anything other than a DataTable, which
                ' sends control to the handler below and returns False. The row used is the grid's
                ' CurrentRowIndex, fetched again for each column.
                Dt = CType(.gridData.DataSource, DataTable)
                If sSourceColumns <> sTargetColumns And sTargetColumns <> "" Then
                    bFoundMappingField = True
                    bFound = True
                    sTmpRowContent = sTargetColumns
                End If
                For iCol = 0 To Dt.Columns.Count - 1
                    Dr = Dt.Rows(.gridData.CurrentRowIndex)
                    Dc = Dt.Columns(iCol)
                    ' The value is taken as text at once. The null test below reads the DataRow
                    ' again, because ToString turns DBNull into an empty string.
                    RowData = Dr(Dc, DataRowVersion.Current).ToString

                    ' Same XXX walk as in CopyTableData_MySQL, but inside a single pass over all
                    ' columns. Each column visited while bFoundMappingField is set takes the next
                    ' target name, and count1 is reset to that name's position.
                    If bFoundMappingField Then
                        sTmpCol = sTmpRowContent
                        sTmpRowContentCol = sTmpRowContent
                        count1 = -1
                        Do Until InStr(sTmpCol, "XXX") = 0 And sTmpRowContentCol <> sTargetColumns
                            If InStr(sTmpRowContentCol, ",") > 0 Then
                                sTmpCol = Left(sTmpRowContentCol, InStr(sTmpRowContentCol, ",") - 1)
                                sTmpRowContentCol = Mid(sTmpRowContentCol, InStr(sTmpRowContentCol, ",") + 1)
                            Else
                                sTmpCol = sTmpRowContentCol
                                sTmpRowContentCol = String.Empty
                                bFoundMappingField = False
                            End If
                            count1 = count1 + 1
                            sTmpRowContent = Replace(sTmpRowContent, sTmpCol, "XXX")
                        Loop
                    End If
                    Try
                        If IsDBNull(Dr(Dc, DataRowVersion.Current)) Then
                            RowData = ""
                            count1 = count1 + 1
                        Else
                            RowData = NonNull(RowData)
                            'make sure that the value of the field is allowed.
                            If RowData <> "" Then
                                RowData = Replace(RowData, "'", "''")
                                RowData = Replace(RowData, Chr(18), " ")
                                RowData = Replace(RowData, vbNullChar, "")
                                ' count1 has not been advanced yet, hence the + 1 to reach this
                                ' column's TypeAccess entry. Only single, double, currency and
                                ' numeric columns get a dot for a decimal comma.
                                If TypeAccess(count1 + 1) = DataTypeEnum.adSingle Or TypeAccess(count1 + 1) = DataTypeEnum.adDouble Or TypeAccess(count1 + 1) = DataTypeEnum.adCurrency Or TypeAccess(count1 + 1) = DataTypeEnum.adNumeric Then RowData = Replace(RowData, ",", ".") 'str="(4,5)" ok=Replace(str,",",".")
                            End If
                            If InStr(RowData, "\") > 0 Then
                                RowData = Replace(RowData, "\", "\\")
                            End If

                            count1 = count1 + 1
                            ' The column keeps its own type: a value taken as a date below is converted as one.
                            Dim TypeOfColumn As String = TypeAccess(count1)
                            If ChangeTimestamp2TextColumnFormat And Not (TypeAccess(count1) = 121 Or TypeAccess(count1) = 122 Or TypeAccess(count1) = 123 Or TypeAccess(count1) = 124 Or TypeAccess(count1) = 7 Or TypeAccess(count1) = 135) Then
                                If DateTime.TryParse(Convert.ToString(RowData), Nothing) Then
                                    TypeAccess(count1) = 122
                                    StoreDebugInfo("SUB:  CopyRowData_MySQL - Valid date: ", RowData)
                                Else
                                    StoreDebugInfo("SUB:  CopyRowData_MySQL - Invalid date: ", RowData)
                                End If
                            End If
                            RowData = mdlMainSubs.ConvDateFromSource2Targetformat(RowData, CDbl(TypeAccess(count1)), sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)
                            If Len(RowData) > 0 And InStr(RowData, " ") = 0 Then
                                If TypeAccess(count1) = 7 Or TypeAccess(count1) = 121 Then
                                    RowData = Replace(RowData, "/", ".")
                                    RowData = DateRemoveGarbage(RowData)
                                    RowData = Format(CDate(RowData), dtFmt_7_121)
                                ElseIf TypeAccess(count1) = 122 Or TypeAccess(count1) = 135 Then
                                    RowData = Replace(RowData, "/", ".")
                                    RowData = DateRemoveGarbage(RowData)
                                    RowData = Format(CDate(RowData), dtFmt_122_135)
                                ElseIf TypeAccess(count1) = 123 Then
                                    RowData = Replace(RowData, "/", ".")
                                    RowData = DateRemoveGarbage(RowData)
                                    RowData = Format(CDate(RowData), dtFmt_123)
                                ElseIf TypeAccess(count1) = 124 Then
                                    RowData = Replace(RowData, "/", ".")
                                    RowData = DateRemoveGarbage(RowData)
                                    RowData = Format(CDate(RowData), dtFmt_7_121)
                                ElseIf TypeAccess(count1) = 125 Then
                                    RowData = Replace(RowData, "/", ".")
                                    RowData = DateRemoveGarbage(RowData)
                                    RowData = Format(CDate(RowData), dtFmt_125)
                                End If
                            End If
                            TypeAccess(count1) = TypeOfColumn
                        End If

                        msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression7", cultureinfo.CultureInfo)
                        ' Same mapping search as in CopyTableData_MySQL, matched against the
                        ' DataTable column name.
                        If frmDBConverter.cmbMappingName.Text <> msg Then
                            For i As Short = 1 To CShort(UBound(MappingItem, 1))
                                If MappingItem(i) = String.Empty Then
                                    Exit For
                                Else
                                    'is entry field in MappingList
                                    If (InStr(MappingItem(i), Dc.ColumnName) > 0) Then
                                        bFound = True
                                        If InStr(MappingItem(i), ",") > 0 Then
                                            Dim sTmpItem As String = MappingItem(i)
                                            If iBracketCounter = 0 Then
                                                Do While InStr(sTmpItem, ",") <> 0
                                                    sTmpItem = Mid(sTmpItem, InStr(sTmpItem, ",") + 1)
                                                    iBracketCounter = iBracketCounter + 1
                                                    If InStr(sTmpItem, ",") = 0 Then
                                                        iBracketCounter = iBracketCounter + 1
                                                    End If
                                                Loop
                                            Else
                                                iBracketCounter = iBracketCounter - 1
                                            End If
                                            bCommaFound = True
                                        Else
                                            bCommaFound = False
                                        End If
                                        Exit For
                                    Else
                                        bFound = False
                                    End If
                                End If
                            Next i
                        End If
                        'Check if rowitem should be imported
                        If bFound = True Then
                            ' Values are opened using type codes: 11 goes unquoted, 7, 122 and
                            ' ungrouped nulls get a quote or NULL, and everything else a quote.
                            ' Empty integers get no '0 default here. Names use the shared
                            ' AllowSpecialChars and AllowSpaces values, not the check boxes used
                            ' for the table name.
                            If bCommaFound = False Or iBracketCounter > 1 And bCommaFound = True Then
                                If sTmpCol <> "" Then
                                    'Mapped column: use the column name from the mapping
                                    Fieldnames = Fieldnames & MySQLName(AllowSpecialChars, AllowSpaces, sTmpCol)
                                Else 'all other normal cases
                                    Fieldnames = Fieldnames & MySQLName(AllowSpecialChars, AllowSpaces, Dt.Columns(iCol).ColumnName)
                                End If
                                If TypeAccess(count1) = 11 And Not IsDBNull(Dr(Dc, DataRowVersion.Current)) Then
                                    Fieldvalues = Fieldvalues & RowData.Trim
                                ElseIf TypeAccess(count1) = 7 Or TypeAccess(count1) = 122 Or IsDBNull(Dr(Dc, DataRowVersion.Current)) And Not bCommaFound Then
                                    If RowData.Trim.Length > 0 Then
                                        Fieldvalues = Fieldvalues & "'" & RowData.Trim
                                    Else
                                        Fieldvalues &= "NULL"
                                    End If
                                Else
                                    Fieldvalues = Fieldvalues & "'" & RowData.Trim
                                End If

                            ElseIf iBracketCounter > 0 And bCommaFound = True Then

                                If TypeAccess(count1) = 11 Then
                                    Fieldvalues = Fieldvalues & RowData.Trim
                                ElseIf TypeAccess(count1) = 7 Or TypeAccess(count1) = 122 Then
                                    If RowData.Trim.Length > 0 Then
                                        Fieldvalues = Fieldvalues & " " & RowData.Trim
                                    Else
                                        Fieldvalues &= "NULL"
                                    End If
                                Else
                                    Fieldvalues = Fieldvalues & " " & RowData.Trim
                                End If

                            End If

                            ' Closing mirrors the recordset version; the last column is detected
                            ' when count1 reaches the DataTable column count.
                            If iBracketCounter = 0 Or iBracketCounter <= 1 And bCommaFound = True Then
                                iBracketCounter = 0

                                If count1 = Dt.Columns.Count Then
                                    'Last record, so don't add a comma
                                    Fieldnames = Fieldnames & ")"
                                    If TypeAccess(count1) = 11 And Not IsDBNull(Dr(Dc, DataRowVersion.Current)) Then
                                        Fieldvalues = Fieldvalues & ")"
                                    ElseIf TypeAccess(count1) = 7 Or TypeAccess(count1) = 122 Or IsDBNull(Dr(Dc, DataRowVersion.Current)) And Not bCommaFound Then
                                        If RowData.Trim.Length > 0 Then
                                            Fieldvalues = Fieldvalues & "')"
                                        Else
                                            Fieldvalues = Fieldvalues & ")"
                                        End If
                                    Else
                                        Fieldvalues = Fieldvalues & "')"
                                    End If
                                Else
                                    Fieldnames = Fieldnames & ","
                                    If TypeAccess(count1) = 11 And Not IsDBNull(Dr(Dc, DataRowVersion.Current)) Then
                                        Fieldvalues = SQLaddString(Fieldvalues, ",")
                                    ElseIf TypeAccess(count1) = 7 Or TypeAccess(count1) = 122 Or IsDBNull(Dr(Dc, DataRowVersion.Current)) And Not bCommaFound Then
                                        If RowData.Trim.Length > 0 Then
                                            Fieldvalues = SQLaddString(Fieldvalues, "',")
                                        Else
                                            Fieldvalues = SQLaddString(Fieldvalues, ",")
                                        End If
                                    Else
                                        Fieldvalues = SQLaddString(Fieldvalues, "',")
                                    End If
                                End If
                            End If

                        End If

                    Catch ex As Exception
                        Throw
                    End Try
SkipToNextRecord:
                Next iCol
            End With
            ' A last column that was not imported leaves both lists ending in a comma; the comma
            ' is replaced by the closing bracket.
            If Right(Fieldnames, 1) = "," Then
                Fieldnames = Left(Fieldnames, Fieldnames.Length - 1)
                Fieldnames = Fieldnames & ")"
            End If
            If Right(Fieldvalues, 1) = "," Then
                Fieldvalues = Left(Fieldvalues, Fieldvalues.Length - 1)
                Fieldvalues = Fieldvalues & ")"
            End If
            sqlTarget = sqlTarget & Fieldnames & Fieldvalues & ";"
            'Statement for debugging purposes only
            Debug.WriteLine(sqlTarget)
            If (SimulateConversion = False) Then
                StoreDebugInfo("SUB:  CopyRow_MySQL - SQL: ", sqlTarget)
                mySQLRstOut = cnn2.Execute(sqlTarget)
            Else
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureinfo.CultureInfo)
                StoreDebugInfo("SUB:  CopyRow_MySQL - Message   : ", msg & sqlTarget)
            End If '******************************************************
            If StopProcessing = True Then GoTo SubReturn
            ' Set only after the statement has been executed or logged.
            CopyRow_MySQL = True
        Catch ex As Exception
            CopyRow_MySQL = False
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cultureinfo.CultureInfo)
            StoreDebugInfo("Function:  CopyRow_MySQL - Message   : ", msg)
            StoreDebugInfo("Function:  CopyRow_MySQL - Message   : ", ex.Message)
            If ShowErrorMsgboxes = True Then MsgBox(msg & ex.Message, vbCritical)
            SimulateConversionSuccess = False
        End Try
SubReturn:
    End Function

    ''' <summary>
    ''' Replaces two placeholder time strings with full date texts so that the callers' CDate gets a
    ''' date. 00:00:00 becomes today's date as text in the current culture, and 00:00:01 becomes the
    ''' text of the fixed date literal below. Any other value is returned unchanged.
    ''' </summary>
    Private Function DateRemoveGarbage(k)
        'MS Access contains a non-existing reference date/time for time variables 00:00:00 and 00:00:01 that should be replaced.
        If k = "00:00:00" Then
            k = CStr(Today)
        ElseIf k = "00:00:01" Then
            k = CStr(#1/1/1990 12:00:01 AM#)
        End If
        Return k
    End Function

End Module
