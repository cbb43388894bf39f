' Creates tables and copies rows into a destination reached through mdlMySQL.cnn2. The SQL it
' writes uses bracketed names and types such as AUTOINCREMENT, YESNO and WITH PRIMARY.
' CreateTable_Access builds a CREATE TABLE from the source column list and the TypeAccess codes,
' then builds CREATE INDEX statements from the parsed TypeAccessIndex entries.
' CopyTableData_Access reads the selected source table through mdlAcces.cnn and runs one INSERT
' per row, and CopyRow_Access does the same for the grid's current row. CopyTables_Access calls
' the first two for each entry of cmbAccessTables. All input comes from frmDBConverter and shared
' arrays (TypeAccess, TypeAccessIndex, TypeAccessLength), which must already describe the selected
' table; TableAccessName carries the destination name between calls, and SimulateConversion turns
' every write into a debug log entry.
Imports System.Globalization
Imports ADODB
Imports DAO = Microsoft.Office.Interop.Access.Dao

Friend Module mdlTransferData_Access

#Region "Variables"

    ''' <summary>
    ''' This is the bracketed target name from AccessName. After a real table creation the brackets
    ''' are removed. The copy routines derive the name again before they use it.
    ''' </summary>
    Public TableAccessName As String

#End Region

#Region "Create Table"

    ''' <summary>
    ''' Returns True only after the table statement and any index statements have been run or
    ''' logged. The return value is set only at the end, so an early exit on StopProcessing or a
    ''' caught exception yields False. The destination name comes from txtNewTableDestination when
    ''' it is filled, else from the selected source table, and both pass through AccessName, so
    ''' TableAccessName starts out bracketed.
    ''' </summary>
    Public Function CreateTable_Access() As Boolean

        ' Declared As Object, so the later .CultureInfo reads are late-bound; this language item
        ' selects the text of every localized message in the function.
        Dim mLanguageItem As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim i As Short
        Dim strSQL As String = String.Empty
        Dim rs As Recordset

        Try
            With frmDBConverter
                If Len(.txtNewTableDestination.Text) = 0 Then
                    TableAccessName = AccessName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, (.cmbAccessTables.Text))
                Else
                    TableAccessName = AccessName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, (.txtNewTableDestination.Text))
                End If
                'Display the new table name in the Status Box
                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message41", mLanguageItem.CultureInfo)
                .txtStatus.Text = .txtStatus.Text & glbSUBS.msg & TableAccessName & vbNewLine
                ' The statement grows as Create Table [name] ([col] TYPE, ...); for example
                ' columns id with code 900 and name with code 202 and length 50 give Create Table
                ' [t] ([id] AUTOINCREMENT PRIMARY KEY, [name] VARCHAR(50));
                strSQL = "Create Table " & TableAccessName & " ("
                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message42", mLanguageItem.CultureInfo)
                .txtStatus.Text = .txtStatus.Text & glbSUBS.msg & vbNewLine & "-----------------------" & vbNewLine
                ' Lets the form repaint the status box and handle pending input before the column
                ' loop starts.
                Application.DoEvents()

                'Initialize the Typeindex or variant type for being able to determine the correct database specific data types e.g. double
                If .cmbSrcDBtype.Text = "MS Access" Then
                    TypeAccessIndex = mdlAcces.TypeAccessIndex
                ElseIf .cmbSrcDBtype.Text = "MS SQL Server" Then
                    TypeAccessIndex = mdlSQLServer.TypeSQLServerIndex
                ElseIf .cmbSrcDBtype.Text = "MariaDB" Then
                    TypeAccessIndex = mdlMariaDB.TypeMariaDBIndex
                ElseIf .cmbSrcDBtype.Text = "MySQL" Then
                    TypeAccessIndex = mdlMySQL.TypeMySQLIndex
                ElseIf .cmbSrcDBtype.Text = "Oracle" Then
                    TypeAccessIndex = mdlOracle.TypeOracleIndex
                ElseIf .cmbSrcDBtype.Text = "PostgreSQL" Then
                    TypeAccessIndex = mdlPostgreSQL.TypePostgreSQLIndex
                ElseIf .cmbSrcDBtype.Text = "SQLite" Then
                    TypeAccessIndex = mdlSQLite.TypeSQLiteIndex
                End If

                Dim strAccessType As String

                'Create Table
                For i = 0 To .lstAccessTable.Items.Count - 1 ' adjust 0 to e.g. value 1 if the first column contains the average id or similar
                    strAccessType = AccessType(CShort(TypeAccess(i + 1)), i + 1)
                    ' A column typed LONGTEXT or CLOB becomes CHAR(255) when its name occurs
                    ' anywhere inside a TypeAccessIndex entry, searched from slot 0. Message29 is
                    ' shown once for each matching entry.
                    If strAccessType = "LONGTEXT" Or strAccessType = "CLOB" Then 'fix for MySQL
                        For j As Short = 0 To UBound(TypeAccessIndex)
                            If InStr(TypeAccessIndex(j), CStr(.lstAccessTable.Items(i))) > 0 Then
                                ' The following changes are needed when MySQL can create an index for LONGTEXT typed columns and
                                ' not only for the following types: BLOB,TEXT,VARBINARY,VARCHAR
                                strAccessType = "CHAR(255)"
                                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message29", mLanguageItem.CultureInfo)
                                MsgBox(glbSUBS.msg, vbInformation)
                            End If
                        Next
                    End If 'fix for MySQL
                    ' Code 900 overrides both the INT from AccessType and the CHAR(255) change
                    ' above, so that column becomes the auto-numbered primary key.
                    If TypeAccess(i + 1) = "900" Then
                        strAccessType = "AUTOINCREMENT PRIMARY KEY"
                    End If
                    ' Column names follow the same AccessName rules as the table name; a column
                    ' called date with default settings becomes [date_c].
                    strSQL = strSQL & AccessName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, .lstAccessTable.Items(i)) & " " & strAccessType
                    ' A comma separator follows every column except the last one.
                    If i = .lstAccessTable.Items.Count - 1 Then
                        strSQL = strSQL & ""
                    Else
                        strSQL = strSQL & ", "
                    End If
                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message43", mLanguageItem.CultureInfo)
                    ' AccessType is called a second time here only to show the chosen type in the
                    ' status box.
                    .txtStatus.Text = .txtStatus.Text & glbSUBS.msg & .lstAccessTable.Items(i) & "/" & AccessType(CInt(TypeAccess(i + 1)), i + 1) & vbNewLine
                Next i

                strSQL = strSQL & ");"

                ' In simulation the statement is only written to the debug log after the Message32
                ' text; nothing reaches the destination.
                If glbSUBS.SimulateConversion = False Then
                    modSELFMADE.StoreDebugInfo("SUB:  CreateTable_Access - SQL: ", strSQL, "", "", "", "")
                    rs = mdlMySQL.cnn2.Execute(strSQL)
                Else
                    'Display directly for simulate conversion process
                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", mLanguageItem.CultureInfo)
                    modSELFMADE.StoreDebugInfo("SUB:  CreateTable_Access - Message   : ", glbSUBS.msg & strSQL, "", "", "", "")
                End If
                ' Leaving here skips the index step and keeps the return value False, so
                ' CopyTables_Access does not copy data for this table.
                If glbSUBS.StopProcessing Then Exit Function

                'Create Index
                If .chkCreateIndexMySQL.Checked = True Then ' Generation of indexes to utilize indexes to speed up access.
                    For i = 1 To UBound(TypeAccessIndex) ' adjust 0 to e.g. value 1 if the first index(es) refer(s) to the first column or similar
                        If IsNothing(TypeAccessIndex(1)) Then
                        Else

                            strSQL = "ALTER TABLE " & TableAccessName & " " & TypeAccessIndex(i)

                            Dim ParseCreateIndexRemark As String
                            Dim IsUnique As Boolean = False
                            Dim IsPrimary As Boolean = False
                            Dim IndexName As String = String.Empty
                            Dim ColumnList As String = String.Empty
                            Dim PrimaryKeyColumnList As String = String.Empty
                            ' Parsing the Mysql Index Strings and extract the information of interest
                            ParseCreateIndexRemark = TypeAccessIndex(i)
                            ' Example: UNIQUE idx (a, b); loses its prefix, IndexName becomes idx
                            ' and the remainder is (a, b); which the ); branch below turns into
                            ' the column list a, b.
                            If Left(ParseCreateIndexRemark, 7) = "UNIQUE " Then ' First type of MySQL Index expression: CreateIndexRemark = "UNIQUE Name (column1, column2)"
                                IsUnique = True
                                ParseCreateIndexRemark = Mid(ParseCreateIndexRemark, 8)
                                IndexName = Left(ParseCreateIndexRemark, InStr(ParseCreateIndexRemark, " ") - 1)
                                ParseCreateIndexRemark = Mid(ParseCreateIndexRemark, InStr(ParseCreateIndexRemark, " ") + 1) ' "(column1, column2)"
                            ElseIf Left(ParseCreateIndexRemark, 6) = "INDEX " Then ' Second type of MySQL Index expression: CreateIndexRemark = "INDEX Name (column)"
                                ParseCreateIndexRemark = Mid(ParseCreateIndexRemark, 7)
                                IndexName = Left(ParseCreateIndexRemark, InStr(ParseCreateIndexRemark, " (") - 1)
                                ParseCreateIndexRemark = Mid(ParseCreateIndexRemark, InStr(ParseCreateIndexRemark, " (") + 2) ' "(column)"
                            End If

                            ' Special changes to RePrimaryKeys addendum, unique or not: "(a,b), ADD PRIMARY KEY (a,b);"
                            If InStr(ParseCreateIndexRemark, "), ") > 0 Then
                                ColumnList = Left(ParseCreateIndexRemark, InStr(ParseCreateIndexRemark, "),") - 1)
                                ColumnList = Replace(ColumnList, "(", "")
                                ParseCreateIndexRemark = Mid(ParseCreateIndexRemark, InStr(ParseCreateIndexRemark, "), ") + 3)
                            ElseIf InStr(ParseCreateIndexRemark, "),") > 0 And IsUnique = False Then
                                ColumnList = Replace(ParseCreateIndexRemark, "),(", ",")
                                ColumnList = Replace(ColumnList, ";", "")
                                ColumnList = Replace(ColumnList, "(", "")
                                ColumnList = Replace(ColumnList, ")", "")
                                ParseCreateIndexRemark = ColumnList
                            ElseIf InStr(ParseCreateIndexRemark, ");") > 0 Then
                                ' The list ends before ); and one leading parenthesis, when
                                ' present, is dropped: (a, b); gives a, b.
                                ColumnList = Left(ParseCreateIndexRemark, InStr(ParseCreateIndexRemark, ");") - 1)
                                If InStr(ColumnList, "(") = 1 Then ColumnList = Mid(ColumnList, 2)
                            End If
                            ' Only a remainder that still starts with this text marks the index
                            ' primary. Mid from 18 skips ADD PRIMARY KEY followed by its opening
                            ' parenthesis, 17 characters in all.
                            If Left(ParseCreateIndexRemark, 16) = "ADD PRIMARY KEY " Then ' Mysql PrimaryKey expression: CreateIndexRemark = "ADD PRIMARY KEY (column)"
                                IsPrimary = True
                                ParseCreateIndexRemark = Mid(ParseCreateIndexRemark, 18)
                                PrimaryKeyColumnList = Left(ParseCreateIndexRemark, InStr(ParseCreateIndexRemark, ");") - 1)
                            End If

                            ' Generate the Database Sql String in two versions

                            If IsUnique = True Then
                                ' IndexName stays empty when the entry began with neither UNIQUE
                                ' nor INDEX.
                                strSQL = "CREATE UNIQUE INDEX "
                            Else
                                strSQL = "CREATE INDEX "
                            End If
                            ' The primary key example above ends as CREATE UNIQUE INDEX idx ON [t]
                            ' (a,b) WITH PRIMARY;
                            strSQL = strSQL & IndexName & " ON " & TableAccessName & " (" & ColumnList & ")"
                            If IsPrimary = True Then strSQL = strSQL & " WITH PRIMARY"
                            strSQL = strSQL & ";"

                            If glbSUBS.SimulateConversion = False Then
                                modSELFMADE.StoreDebugInfo("SUB:  CreateTable_Access - SQL: ", strSQL, "", "", "", "")
                                rs = mdlMySQL.cnn2.Execute(strSQL)
                            Else
                                'Display directly for simulate conversion process
                                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", mLanguageItem.CultureInfo)
                                modSELFMADE.StoreDebugInfo("SUB:  CreateTable_Access - Message   : ", glbSUBS.msg & strSQL, "", "", "", "")
                            End If
                            ' The same stop check follows each index statement, again leaving the
                            ' return value False.
                            If glbSUBS.StopProcessing Then Exit Function
                        End If
                    Next i
                End If

                ' Refresh MySQL Tables List Box
                If glbSUBS.SimulateConversion = False Then
                    ' Only a real run strips the brackets. In simulation TableAccessName stays
                    ' bracketed, and CopyTableData_Access shows it that way in its status line.
                    ' The bare name is added once to cmbMySQLTables and selected there, and
                    ' InitMappingVariables later reads that text as the destination table.
                    TableAccessName = Replace(TableAccessName, "[", "") ' Remove Bracket
                    TableAccessName = Replace(TableAccessName, "]", "") ' Remove Bracket
                    If Not (.cmbMySQLTables.Items.Contains(TableAccessName)) Then
                        .cmbMySQLTables.Items.Add(TableAccessName)
                    End If
                    .cmbMySQLTables.Text = TableAccessName
                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message38", mLanguageItem.CultureInfo)
                    .txtStatus.Text = .txtStatus.Text & glbSUBS.msg & TableAccessName & vbNewLine
                End If

                CreateTable_Access = True
                Application.DoEvents()
            End With

        Catch ex As Exception
            ' Any exception adds Message28 with the table name to the status box and logs
            ' Message26 with the exception text. It also sets SimulateConversionSuccess to False;
            ' a message box appears only when ShowErrorMsgboxes is set.
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message28", mLanguageItem.CultureInfo)
            frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & TableAccessName & vbNewLine
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message26", mLanguageItem.CultureInfo)
            modSELFMADE.StoreDebugInfo("Function:  CreateTable_Access - Message   : ", glbSUBS.msg, "", "", "", "")
            modSELFMADE.StoreDebugInfo("Function:  CreateTable_Access - Message   : ", ex.Message, "", "", "", "")
            If glbSUBS.ShowErrorMsgboxes Then
                MsgBox(glbSUBS.msg & ex.Message, vbCritical)
            End If
            CreateTable_Access = False
            glbSUBS.SimulateConversionSuccess = False
        End Try

    End Function

#End Region

#Region "Copy Table"

    ''' <summary>
    ''' Reads the selected source table, then builds and runs for each row Insert into [dest]
    ''' (`col`,...) values ('v',...); on mdlMySQL.cnn2. Columns are chosen either by the checked
    ''' entries in TableFieldArray or, in copy mode, by the comma list in fCrossLoadingTable. After
    ''' every row is copied, the source rows are deleted when optDataDelete is checked. Any error
    ''' ends the table and is reported with Message27.
    ''' </summary>
    Public Sub CopyTableData_Access()


        Dim mLanguageItem As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim strSql As String
        Dim strSql2 As String
        Dim strSql3 As String
        Dim rs As Recordset
        Dim rs2 As Recordset
        Dim fld As Field
        Dim data As String = ""
        ' True while a mapping list still has entries to walk; the per-row Do loop ends when it
        ' turns False.
        Dim copy As Object = False

        ' The output formats for type codes 7, 121 and 124, for 122 and 135, for 123 and for 125,
        ' in that order.
        Dim dtFmt_7_121 As String = String.Empty
        Dim dtFmt_122_135 As String = String.Empty
        Dim dtFmt_123 As String = String.Empty
        Dim dtFmt_125 As String = String.Empty
        Dim sourceCulture As String = String.Empty
        Dim sourceDTfmt As String = String.Empty
        Dim targetCulture As String = String.Empty
        Dim targetDTfmt As String = String.Empty
        Dim strDBTypeSource As String = String.Empty
        Dim strDBTypeDestination As String = String.Empty

        Dim j As Integer
        Dim i As Integer

        Try
            strDBTypeSource = frmDBConverter.cmbSrcDBtype.Text
            strDBTypeDestination = frmDBConverter.cmbDestDBtype.Text
            ' Only the two names with spaces are shortened, and other types keep the combo text,
            ' so the keys read DateTimeFormat_Access, DateTimeFormat_SQLServer,
            ' DateTimeFormat_MariaDB and so on.
            If frmDBConverter.cmbSrcDBtype.Text = "MS Access" Then
                strDBTypeSource = "Access"
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "MS SQL Server" Then
                strDBTypeSource = "SQLServer"
            End If
            If frmDBConverter.cmbDestDBtype.Text = "MS Access" Then
                strDBTypeDestination = "Access"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS SQL Server" Then
                strDBTypeDestination = "SQLServer"
            End If
            ' Gets both keys and all eight format and culture variables; the row loop passes the
            ' values they hold afterwards to ConvDateFromSource2Targetformat and Format.
            DetermineDateTimeFormat("DateTimeFormat_" & strDBTypeSource, "DateTimeFormat_" & strDBTypeDestination, dtFmt_7_121, dtFmt_122_135, dtFmt_123, dtFmt_125, sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)

            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message53", mLanguageItem.CultureInfo)
            Dim sMessage54 As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message54", mLanguageItem.CultureInfo)
            Dim sMessage55 As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message55", mLanguageItem.CultureInfo)

            ' TableAccessName here is whatever the last CreateTable_Access left, bare after a real
            ' run and bracketed in simulation; the row loop rebuilds it for each row.
            frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & frmDBConverter.cmbAccessTables.Text & " (" & frmDBConverter.cmbSrcDBtype.Text & ") " & sMessage54 & TableAccessName & " (" & frmDBConverter.cmbDestDBtype.Text & ") " & sMessage55 & vbNewLine & "------------------------" & vbNewLine

            ' Mapping Variables
            Dim ConvertTableMapping As String = String.Empty
            Dim AddFields As Boolean = False
            Dim firstcopyfield As Boolean = False
            Dim ColumnPosition As Short = 0
            ' New String(MaxNoOfAttr) gives slots 0 to MaxNoOfAttr, so at most MaxNoOfAttr mapping
            ' entries fit from index 1.
            Dim TableFieldArray As String() = New String(MaxNoOfAttr) {}
            Dim ConvertTableMappingArray As String() = New String(MaxNoOfAttr) {}
            Dim fSourceFields As String = String.Empty
            Dim fCrossLoadingTable As String = String.Empty
            Dim CrossLoadingTable As String = String.Empty
            Dim cSourceFields As String = String.Empty
            Dim cCrossLoadingTable As String = String.Empty

            ' Init of Mapping Variables
            Call InitMappingVariables(TableFieldArray, ConvertTableMappingArray, fSourceFields, fCrossLoadingTable, frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text, AddFields)

            ' 1st step -> Retrieve Data From Source
            strSql2 = retrieveDataFromSourceTable(fSourceFields, SchemaNameSource, frmDBConverter.cmbSrcDBtype.Text, frmDBConverter.cmbAccessTables.Text)

            modSELFMADE.StoreDebugInfo("SUB:  CopyTableData_Access - SQL: ", strSql2, "", "", "", "")

            rs2 = mdlAcces.cnn.Execute(strSql2) ' added for match fields

            If glbSUBS.StopProcessing Then Exit Sub
            If glbSUBS.SimulateConversion = True Then
                'Display directly for simulate conversion process
                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", mLanguageItem.CultureInfo)
                modSELFMADE.StoreDebugInfo("SUB:  CopyTableData_Access - Message   : ", glbSUBS.msg & strSql2, "", "", "", "")
            End If

            ' An empty result skips the loop and leaves rs Nothing, so the delete step can still
            ' run. i counts rows from 1 for the status messages.
            If rs2.EOF = False Then
                rs = rs2
                i = 1
                Do
                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message52", mLanguageItem.CultureInfo)
                    frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & CStr(i) & vbNewLine & "------------" & vbNewLine
                    ' The name is rebuilt on every row: the new name in txtNewTableDestination,
                    ' else the source table's name, or with a mapping the chosen destination table.
                    TableAccessName = AccessName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, If(fCrossLoadingTable = "", If(frmDBConverter.txtNewTableDestination.Text = "", frmDBConverter.cmbAccessTables.Text, frmDBConverter.txtNewTableDestination.Text), frmDBConverter.cmbMySQLTables.Text))
                    'Data coming from the first row of the access table
                    j = 0
                    ' Each row starts fresh column and value lists, and j is reset to the first
                    ' field.
                    strSql = "Insert into " & TableAccessName
                    strSql2 = " ("
                    strSql3 = " values ("
                    ' CrossLoadingTable is reset to the full mapping list on each row, so the walk
                    ' below starts again from the first entry.
                    If fSourceFields <> fCrossLoadingTable And fCrossLoadingTable <> "" Then
                        copy = True
                        AddFields = True
                        CrossLoadingTable = fCrossLoadingTable
                    End If
                    ' Without copy mode, one pass of the For Each covers every field and the Do
                    ' ends at once because copy is False. In copy mode, each pass handles one
                    ' mapping entry and then leaves the For Each; the Do repeats until the last
                    ' entry clears copy.
                    Do
                        For Each fld In rs.Fields
                            If copy Then
                                cSourceFields = CrossLoadingTable
                                cCrossLoadingTable = CrossLoadingTable
                                j = -1
                                ' Example with mapping b,a: pass 1 takes b with j = 0 and marks
                                ' the list XXX,a. Pass 2 skips XXX, takes a with j = 1 and clears
                                ' copy because a was the last entry. So destination column b gets
                                ' source field 0 and a gets field 1.
                                Do Until (InStr(cSourceFields, "XXX") = 0 And cCrossLoadingTable <> fCrossLoadingTable)
                                    If InStr(cCrossLoadingTable, ",") > 0 Then
                                        cSourceFields = Left(cCrossLoadingTable, InStr(cCrossLoadingTable, ",") - 1)
                                        cCrossLoadingTable = Mid(cCrossLoadingTable, InStr(cCrossLoadingTable, ",") + 1)
                                    Else
                                        cSourceFields = cCrossLoadingTable
                                        cCrossLoadingTable = String.Empty
                                        copy = False
                                    End If
                                    j = j + 1
                                    ' Every occurrence of the taken text becomes XXX, including
                                    ' occurrences inside longer entries.
                                    CrossLoadingTable = Replace(CrossLoadingTable, cSourceFields, "XXX", 1, -1, CompareMethod.Binary)
                                Loop
                            End If

                            Try
                                ' j is zero-based while rs.Fields(j) is read and is incremented
                                ' afterwards. From then on TypeAccess(j) and rs.Fields(j - 1)
                                ' refer to the same column.
                                If IsDBNull(rs.Fields(j).Value) = True Then
                                    data = ""
                                    j = j + 1
                                Else
                                    ' Long binary fields are not copied; the value becomes the
                                    ' text 0.
                                    If rs.Fields(j).Type = DataTypeEnum.adLongVarBinary Then 'IMAGE type in MS-SQL database
                                        data = 0
                                    Else
                                        data = NonNull((rs.Fields(j).Value)) '' convert Null values to empty string
                                        If data <> "" Then
                                            ' Values are written inside '...' literals, so single
                                            ' quotes are doubled and Chr(0) is removed. A comma
                                            ' becomes a point in numbers only, whose text may
                                            ' carry the culture's decimal comma.
                                            data = Replace(data, "'", "''")
                                            ' Character 18 becomes a space.
                                            data = Replace(data, Chr(18), " ")
                                            data = Replace(data, vbNullChar, "")
                                            ' Set comma in numbers to point
                                            If Not TypeOf rs.Fields(j).Value Is String Then data = Replace(data, ",", ".")
                                        End If

                                    End If
                                    j = j + 1
                                    ' This check only runs when ChangeTimestamp2TextColumnFormat
                                    ' is on and the column's code is not already a date or time
                                    ' code. If the value parses as a date in the current culture,
                                    ' TypeAccess(j) becomes 122 for this value only: the column's own
                                    ' code is put back after the conversion, for the next row.
                                    Dim TypeOfColumn As String = TypeAccess(j)
                                    If ChangeTimestamp2TextColumnFormat And (TypeAccess(j) <> 121 And TypeAccess(j) <> 122 And TypeAccess(j) <> 123 And TypeAccess(j) <> 124 And TypeAccess(j) <> 7 And TypeAccess(j) <> 135) Then
                                        If DateTime.TryParse(data, Nothing) = True Then
                                            TypeAccess(j) = 122
                                            modSELFMADE.StoreDebugInfo("SUB:  CopyTableData_Access - Valid date: ", data, "", "", "", "")
                                        Else
                                            modSELFMADE.StoreDebugInfo("SUB:  CopyTableData_Access - Invalid date: ", data, "", "", "", "")
                                        End If
                                    End If
                                    ' ConvDateFromSource2Targetformat receives the value, its type
                                    ' code and both cultures and formats. Its result is
                                    ' reformatted below only when it is non-empty and has no
                                    ' space, so a value with a date and a time separated by a
                                    ' space keeps the converted text.
                                    data = ConvDateFromSource2Targetformat(data, CDbl(TypeAccess(j)), sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)
                                    If Len(data) > 0 And InStr(data, " ") = 0 Then

                                        ' Slashes become points before CDate, and
                                        ' DateRemoveGarbage replaces the two bare time texts with
                                        ' full dates. The result is then formatted with the format
                                        ' of its code group, and code 124 shares the 7/121 format.
                                        If TypeAccess(j) = 7 Or TypeAccess(j) = 121 Then
                                            data = Replace(data, "/", ".")
                                            data = DateRemoveGarbage(data)
                                            data = Format(CDate(data), dtFmt_7_121)
                                        ElseIf TypeAccess(j) = 122 Or TypeAccess(j) = 135 Then
                                            data = Replace(data, "/", ".")
                                            data = DateRemoveGarbage(data)
                                            data = Format(CDate(data), dtFmt_122_135)
                                        ElseIf TypeAccess(j) = 123 Then
                                            data = Replace(data, "/", ".")
                                            data = DateRemoveGarbage(data)
                                            data = Format(CDate(data), dtFmt_123)
                                        ElseIf TypeAccess(j) = 124 Then
                                            data = Replace(data, "/", ".")
                                            data = DateRemoveGarbage(data)
                                            data = Format(CDate(data), dtFmt_7_121)
                                        ElseIf TypeAccess(j) = 125 Then
                                            data = Replace(data, "/", ".")
                                            data = DateRemoveGarbage(data)
                                            data = Format(CDate(data), dtFmt_125)
                                        End If
                                    End If
                                    TypeAccess(j) = TypeOfColumn

                                End If

                                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression7", mLanguageItem.CultureInfo)
                                ' Unless the mapping combo shows the localized Expression7 text, a
                                ' field is written only when its name occurs inside a
                                ' TableFieldArray entry. The scan starts at slot 1 and stops at
                                ' the first empty slot, and AddFields is reset to False after each
                                ' entry that does not match. When slot 1 is empty, AddFields keeps
                                ' its previous value.
                                If frmDBConverter.cmbMappingName.Text <> glbSUBS.msg Then 'The values of the columns will be only copied, if the corresponding column mark is checked
                                    For k As Short = 1 To UBound(TableFieldArray)
                                        If TableFieldArray(k) = String.Empty Then Exit For
                                        If InStr(TableFieldArray(k), rs.Fields(j - 1).Name) > 0 Then
                                            AddFields = True
                                            ' An entry with commas joins several fields into one
                                            ' destination value. The first match counts the names:
                                            ' a,b,c gives ColumnPosition 3. Each later match
                                            ' lowers the count by one, and only the field at
                                            ' position 1 closes the column.
                                            If InStr(TableFieldArray(k), ",") > 0 Then
                                                Dim CheckPositions As String = TableFieldArray(k)
                                                If ColumnPosition = 0 Then
                                                    Do While InStr(CheckPositions, ",") 'The first occurrence of a comma has to be eliminated because of the expression InStr(strFieldName,a,b)-1
                                                        CheckPositions = Mid(CheckPositions, InStr(CheckPositions, ",") + 1)
                                                        ColumnPosition = ColumnPosition + 1
                                                        If InStr(CheckPositions, ",") = 0 Then ColumnPosition = ColumnPosition + 1
                                                    Loop
                                                Else
                                                    ColumnPosition = ColumnPosition - 1
                                                End If
                                                firstcopyfield = True
                                            Else
                                                firstcopyfield = False
                                            End If
                                            Exit For
                                        End If
                                        AddFields = False
                                    Next k
                                End If

                                ' Boolean values go in unquoted. Date values, and null values
                                ' outside a joined entry, get an opening quote or become NULL when
                                ' empty. Empty integers become '0, and all other values are
                                ' quoted; the closing quote is added by the block below.
                                If AddFields = True Then
                                    If firstcopyfield = False Or (ColumnPosition > 1 And firstcopyfield = True) Then
                                        If cSourceFields <> "" Then
                                            strSql2 = strSql2 & "`" & cSourceFields
                                        Else
                                            strSql2 = strSql2 & "`" & rs.Fields(j - 1).Name
                                        End If
                                        If rs.Fields(j - 1).Type = DataTypeEnum.adBoolean And Not IsDBNull(rs.Fields(j - 1).Value) Then
                                            strSql3 = strSql3 & data.Trim
                                        ElseIf rs.Fields(j - 1).Type = DataTypeEnum.adDate Or IsDBNull(rs.Fields(j - 1).Value) And Not firstcopyfield Then
                                            If data.Trim.Length > 0 Then
                                                strSql3 = strSql3 & "'" & data.Trim
                                            Else
                                                strSql3 = strSql3 & "NULL"
                                            End If
                                        ElseIf rs.Fields(j - 1).Type = DataTypeEnum.adInteger Then
                                            If data.Trim.Length = 0 Then
                                                strSql3 = strSql3 & "'0"
                                            Else
                                                strSql3 = strSql3 & "'" & data.Trim
                                            End If
                                        Else
                                            strSql3 = strSql3 & "'" & data.Trim
                                        End If
                                    ElseIf ColumnPosition > 0 And firstcopyfield = True Then
                                        If rs.Fields(j - 1).Type = DataTypeEnum.adBoolean Then
                                            strSql3 = strSql3 & data.Trim
                                        ElseIf rs.Fields(j - 1).Type = DataTypeEnum.adDate Then
                                            If data.Trim.Length > 0 Then
                                                strSql3 = strSql3 & " " & data.Trim
                                            Else
                                                strSql3 = strSql3 & "NULL"
                                            End If
                                        ElseIf rs.Fields(j - 1).Type = DataTypeEnum.adInteger Then
                                            If data.Trim.Length = 0 Then
                                                strSql3 = strSql3 & " 0"
                                            Else
                                                strSql3 = strSql3 & " " & data.Trim
                                            End If
                                        Else
                                            strSql3 = strSql3 & " " & data.Trim
                                        End If
                                    End If

                                    ' Closes the current column and value: with ) when the field
                                    ' is the last in the recordset, otherwise with a comma. A bare
                                    ' trailing backtick is trimmed first, so the closing backtick
                                    ' is not doubled.
                                    If ColumnPosition = 0 Or (ColumnPosition <= 1 And firstcopyfield = True) Then
                                        ColumnPosition = 0
                                        ' j equals rs.Fields.Count only after the last field has
                                        ' been read, because j already points one past the field
                                        ' handled.
                                        If j = rs.Fields.Count Then
                                            If Right(strSql2, 1) = "`" Then
                                                strSql2 = Mid(strSql2, 1, strSql2.Length - 1)
                                            End If
                                            strSql2 = strSql2 & "`)"
                                            If rs.Fields(j - 1).Type = DataTypeEnum.adBoolean And Not IsDBNull(rs.Fields(j - 1).Value) Then
                                                strSql3 = strSql3 & ")"
                                            ElseIf rs.Fields(j - 1).Type = DataTypeEnum.adDate Or IsDBNull(rs.Fields(j - 1).Value) And Not firstcopyfield Then
                                                If data.Trim.Length > 0 Then
                                                    strSql3 = strSql3 & "')"
                                                Else
                                                    strSql3 = strSql3 & ")"
                                                End If
                                            Else
                                                strSql3 = strSql3 & "')"
                                            End If
                                        Else
                                            If Right(strSql2, 1) = "`" Then
                                                strSql2 = Mid(strSql2, 1, strSql2.Length - 1)
                                            End If
                                            strSql2 = strSql2 & "`,"
                                            If rs.Fields(j - 1).Type = DataTypeEnum.adBoolean And Not IsDBNull(rs.Fields(j - 1).Value) Then
                                                strSql3 = SQLaddString(strSql3, ",")
                                            ElseIf rs.Fields(j - 1).Type = DataTypeEnum.adDate Or IsDBNull(rs.Fields(j - 1).Value) And Not firstcopyfield Then
                                                If data.Trim.Length > 0 Then
                                                    strSql3 = SQLaddString(strSql3, "',")
                                                Else
                                                    strSql3 = SQLaddString(strSql3, ",")
                                                End If
                                            Else
                                                strSql3 = SQLaddString(strSql3, "',")
                                            End If
                                        End If
                                    End If
                                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message47", mLanguageItem.CultureInfo)
                                    frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & "   " & CStr(j) & glbSUBS.msg & vbNewLine
                                End If
                                ' In copy mode one field is done per pass of the outer Do, and the
                                ' next pass recomputes j from the mapping; the last pass also ends here.
                                If fSourceFields <> fCrossLoadingTable And fCrossLoadingTable <> "" Then Exit For

                            Catch ex As Exception
                                ' An error in any field ends the copy of the table with its
                                ' message; the row's statement, built only in part, is not run.
                                Throw
                            End Try
                        Next
                    Loop Until copy = False
InsertRow:
                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message48", mLanguageItem.CultureInfo)
                    frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & "SQL-String OK!" & vbNewLine & glbSUBS.msg & vbNewLine
                    ' The statement has the shape: Insert into [t] (`a`,`b`) values ('1','x');
                    ' A last field left out of the mapping leaves both lists open after a comma.
                    If Right(strSql2, 1) = "," Then strSql2 = Left(strSql2, strSql2.Length - 1) & ")"
                    If Right(strSql3, 1) = "," Then strSql3 = Left(strSql3, strSql3.Length - 1) & ")"
                    strSql = strSql & strSql2 & strSql3 & ChrW(59)
                    Debug.WriteLine(strSql)
                    If glbSUBS.SimulateConversion = False Then
                        modSELFMADE.StoreDebugInfo("SUB:  CopyTableData_Access - SQL: ", strSql, "", "", "", "")
                        rs2 = mdlMySQL.cnn2.Execute(strSql)
                    Else
                        'Display directly for simulate conversion process
                        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", mLanguageItem.CultureInfo)
                        modSELFMADE.StoreDebugInfo("SUB:  CopyTableData_Access - Message   : ", glbSUBS.msg & strSql, "", "", "", "")
                    End If

                    ' A stop here leaves rs on an unread row, so the delete step is never reached.
                    If glbSUBS.StopProcessing Then Exit Sub

                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message49", mLanguageItem.CultureInfo)
                    frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & vbNewLine
                    rs.MoveNext()
                    i = i + 1
                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message50", mLanguageItem.CultureInfo)
                    frmDBConverter.StatusBar1.Panels(2).Text = i & " " & glbSUBS.msg
                    Application.DoEvents()
                    ' With LicCheck False the loop ends after the first row, because i is 2 right
                    ' after it. rs then stays set unless the table had only one row.
                    If LicCheck = False And i = 2 Then Exit Do


                Loop While rs.EOF = False
                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message51", mLanguageItem.CultureInfo)
                frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & vbNewLine & vbNewLine & "Total : " & CStr(i - 1) & " record copied." & vbNewLine
                If rs.EOF Then rs = Nothing ' rs stays set while rows are left: the delete below waits for a copy of them all
            End If



            'Delete all records if necessary
            If frmDBConverter.optDataDelete.Checked And rs Is Nothing Then
                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message39", mLanguageItem.CultureInfo)
                frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & vbNewLine & "-------------" & vbNewLine
                ' The delete is derived from the same source query by replacing its Select * from
                ' prefix, so it names the same schema and table.
                strSql = Replace(retrieveDataFromSourceTable("*", SchemaNameSource, frmDBConverter.cmbSrcDBtype.Text, frmDBConverter.cmbAccessTables.Text), "Select * from", "Delete from")
                If glbSUBS.SimulateConversion = False Then
                    modSELFMADE.StoreDebugInfo("SUB:  CopyTableData_Access - SQL: ", strSql, "", "", "", "")
                    ' The delete runs on the source connection, not on the destination.
                    rs = mdlAcces.cnn.Execute(strSql)
                Else
                    'Display directly for simulate conversion process
                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", mLanguageItem.CultureInfo)
                    modSELFMADE.StoreDebugInfo("SUB:  CopyTableData_Access - Message   : ", glbSUBS.msg & strSql, "", "", "", "")
                End If
                If glbSUBS.StopProcessing Then Exit Sub
                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message40", mLanguageItem.CultureInfo)
                frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & vbNewLine & "-------------" & vbNewLine
            End If
            Application.DoEvents()
        Catch ex As Exception
            ' Rows inserted before the error are not undone here; the status and
            ' SimulateConversionSuccess report the failure.
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", mLanguageItem.CultureInfo)
            modSELFMADE.StoreDebugInfo("SUB:  CopyTableData_Access - Message   : ", glbSUBS.msg, "", "", "", "")
            modSELFMADE.StoreDebugInfo("SUB:  CopyTableData_Access - Message   : ", ex.Message, "", "", "", "")
            If glbSUBS.ShowErrorMsgboxes Then
                MsgBox(glbSUBS.msg & ex.Message, vbCritical)
            End If
            glbSUBS.SimulateConversionSuccess = False
        End Try
    End Sub

#End Region

#Region "Access Type"

    ''' <summary>
    ''' Appends the fragment. Debugger.Break runs only when the string is unchanged, which can
    ''' happen only with an empty fragment, and every caller here passes a non-empty one.
    ''' </summary>
    Private Function SQLaddString(ByVal SqlString As String, ByVal SqlFragm As String) As String
        Dim SQLOldString As String = SqlString

        SqlString = SqlString & SqlFragm
        If SQLOldString = SqlString Then
            ' SQLOldString and SqlString are equal, this means nothing has been appended.
            Application.DoEvents()
            Debugger.Break()
        End If

        Return SqlString
    End Function


    ' Switches the AccessType and maybe not possible conversions, because of synonyms
    Private Function AccessType(ByRef iTypeAccess As Short, ByVal TypeAccessIndex As Short) As String

        ' Maps a type code to the destination column type; any code not listed becomes LONGTEXT.
        ' The parameter TypeAccessIndex is a one-based column position for TypeAccessLength, and
        ' inside this function it hides the module-level array of the same name.
        Select Case iTypeAccess
            Case 900
                AccessType = "INT"
            Case 17
                AccessType = "CHAR(255)"
            Case 2
                AccessType = "SMALLINT"
            Case 3
                AccessType = "LONG"
            Case 4
                AccessType = "FLOAT"
            Case 5
                AccessType = "DOUBLE"
            Case 72
                AccessType = "CHAR(38)"
            Case 131
                AccessType = "DOUBLE"
            Case 202
                ' Codes 202 and 200 take their length from TypeAccessLength at that position; a
                ' length of 50 gives VARCHAR(50).
                AccessType = "VARCHAR(" & CStr(TypeAccessLength(TypeAccessIndex)) & ")"
            Case 203
                AccessType = "LONGTEXT"
            Case 7
                AccessType = "DATETIME"
            Case 6
                AccessType = "VARCHAR(255)"
            Case 11
                AccessType = "YESNO"
            Case 200
                AccessType = "VARCHAR(" & CStr(TypeAccessLength(TypeAccessIndex)) & ")"
            Case 205 ' Large Object
                AccessType = "LONGTEXT"
            Case 121 '2023-12-14 Date
                AccessType = "DATE"
            Case 122 '2023-12-14 SmallDateTime
                AccessType = "DATETIME"
            Case 123 '2023-12-14 Time
                AccessType = "CHAR(50)"
            Case 124 '2023-12-14 DateTime
                AccessType = "DATETIME"
            Case 125 '2023-12-14 Timestamp
                AccessType = "CHAR(50)"
            Case 135
                AccessType = "DATETIME"
            Case Else
                AccessType = "LONGTEXT"
        End Select

    End Function

    ''' <summary>
    ''' Shows the chosen clause in a message box before returning it: NOT NULL when
    ''' TypeAccessNullable at that position is True, else default NULL.
    ''' </summary>
    Private Function FindNullable(ByRef NumOfEl As Short) As String

        Dim strNullAble As Object
        'Only append Not Null to the SQL String
        If TypeAccessNullable(NumOfEl) Then
            strNullAble = "NOT NULL"
        Else
            strNullAble = "default NULL"
        End If
        MsgBox(strNullAble, vbInformation)
        FindNullable = CStr(strNullAble)

    End Function

    ''' <summary>
    ''' Turns a raw name into a bracketed identifier. Spaces and the characters - ( ) : ; become
    ''' underscores unless allowed, and reserved words get _c. With both flags False, my table(1)
    ''' becomes [my_table_1_].
    ''' </summary>
    Public Function AccessName(ByVal AllowSpecialChars As Boolean, ByVal AllowSpaces As Boolean, ByVal tmp As Object) As Object

        If AllowSpaces = False Then
            tmp = Replace(tmp, " ", "_")
        End If

        If AllowSpecialChars = False Then
            tmp = Replace(tmp, "-", "_")
            tmp = Replace(tmp, "(", "_")
            tmp = Replace(tmp, ")", "_")
            tmp = (Replace(tmp, ":", "_"))
            tmp = (Replace(tmp, ";", "_"))
        End If

        'Append "_c" to the fieldname if it is a reserved word
        If ReservedWords(tmp) = False Then
            tmp = tmp & "_c"
        End If

        ' Outer brackets are dropped and one pair is put back, so [x] and x both give [x]; doubled
        ' brackets are then collapsed.
        If Left(tmp, 1) = "[" Then tmp = Mid(tmp, 2)

        If Right(tmp, 1) = "]" Then tmp = Mid(tmp, 1, tmp.length - 1)

        tmp = "[" & tmp & "]"

        tmp = Replace(tmp, "[[", "[")
        tmp = Replace(tmp, "]]", "]")

        Return tmp


    End Function

    ''' <summary>
    ''' Returns False when the whole name, in lower case, is one of the listed words, and True
    ''' otherwise. The not null entry contains a space, so it can match only when AllowSpaces kept
    ''' the space.
    ''' </summary>
    Private Function ReservedWords(ByRef strTemp As Object) As Boolean

        ReservedWords = True

        Select Case LCase(strTemp)
            Case "int"
                ReservedWords = False
            Case "bigint"
                ReservedWords = False
            Case "update"
                ReservedWords = False
            Case "null"
                ReservedWords = False
            Case "not null"
                ReservedWords = False
            Case "set"
                ReservedWords = False
            Case "select"
                ReservedWords = False
            Case "float"
                ReservedWords = False
            Case "double"
                ReservedWords = False
            Case "date"
                ReservedWords = False
            Case "datetime"
                ReservedWords = False
            Case "default"
                ReservedWords = False
        End Select

    End Function

#End Region

#Region "Copy Tables"

    ''' <summary>
    ''' Selects each source table in turn, creates its destination table and, only when that
    ''' returned True, copies its data and clears both grids. Errors are reported with Message27 and
    ''' end the loop.
    ''' </summary>
    Public Sub CopyTables_Access()

        Dim mLanguageItem As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim i As Short
        Dim iTotalTables As Short

        Try

            With frmDBConverter

                iTotalTables = CShort(.cmbAccessTables.Items.Count - 1)
                For i = 0 To iTotalTables
                    ' The item count is read again on every pass, and the loop stops as soon as i
                    ' exceeds it.
                    iTotalTables = CShort(.cmbAccessTables.Items.Count - 1)
                    If i > iTotalTables Then Exit For
                    ' With LicCheck False only the first table, index 0, is processed.
                    If LicCheck = False And i = 1 Then Exit For
                    ' Changing SelectedIndex changes cmbAccessTables.Text, which
                    ' CreateTable_Access and CopyTableData_Access both read as the source table.
                    .cmbAccessTables.SelectedIndex = i
                    If CreateTable_Access() = True Then
                        CopyTableData_Access()
                        ClearDataGrid(.gridData)
                        ClearDataGrid(.gridDataMySQL)
                        Application.DoEvents()
                    End If
                Next i

            End With

        Catch ex As Exception
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", mLanguageItem.CultureInfo)
            modSELFMADE.StoreDebugInfo("SUB:  CopyTables_Access - Message   : ", glbSUBS.msg, "", "", "", "")
            modSELFMADE.StoreDebugInfo("SUB:  CopyTables_Access - Message   : ", ex.Message, "", "", "", "")
            If glbSUBS.ShowErrorMsgboxes Then
                MsgBox(glbSUBS.msg & ex.Message, vbCritical)
            End If

        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Builds and runs one INSERT for the row at gridData.CurrentRowIndex. It uses the same mapping
    ''' rules as CopyTableData_Access but takes values from the grid's DataTable, puts code 7 and
    ''' 122 values inside # marks and leaves code 11 values unquoted. Returns True after the insert
    ''' is run or logged. It returns False on a caught error or a stop request, since the return
    ''' value is set only at the end.
    ''' </summary>
    Public Function CopyRow_Access() As Boolean

        Dim mLanguageItem As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim strSql As String
        Dim strSql2 As String
        Dim strSql3 As String
        Dim i As Integer
        Dim j As Integer
        Dim data As Object
        Dim rs As Recordset
        Dim dt As DataTable
        Dim dr As DataRow
        Dim dc As DataColumn

        Dim dtFmt_7_121 As String = String.Empty
        Dim dtFmt_122_135 As String = String.Empty
        Dim dtFmt_123 As String = String.Empty
        Dim dtFmt_125 As String = String.Empty
        Dim sourceCulture As String = String.Empty
        Dim sourceDTfmt As String = String.Empty
        Dim targetCulture As String = String.Empty
        Dim targetDTfmt As String = String.Empty
        Dim strDBTypeSource As String = String.Empty
        Dim strDBTypeDestination As String = String.Empty

        Dim copy As Object = False
        ' Mapping Variables
        Dim ConvertTableMapping As String = String.Empty
        Dim AddFields As Boolean = False
        Dim firstcopyfield As Boolean = False
        Dim ColumnPosition As Short = 0
        Dim TableFieldArray As String() = New String(MaxNoOfAttr) {}
        Dim ConvertTableMappingArray As String() = New String(MaxNoOfAttr) {}
        Dim fSourceFields As String = String.Empty
        Dim fCrossLoadingTable As String = String.Empty
        Dim CrossLoadingTable As String = String.Empty
        Dim cSourceFields As String = String.Empty
        Dim cCrossLoadingTable As String = String.Empty

        Try
            strDBTypeSource = frmDBConverter.cmbSrcDBtype.Text
            strDBTypeDestination = frmDBConverter.cmbDestDBtype.Text
            If frmDBConverter.cmbSrcDBtype.Text = "MS Access" Then
                strDBTypeSource = "Access"
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "MS SQL Server" Then
                strDBTypeSource = "SQLServer"
            End If
            If frmDBConverter.cmbDestDBtype.Text = "MS Access" Then
                strDBTypeDestination = "Access"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS SQL Server" Then
                strDBTypeDestination = "SQLServer"
            End If
            DetermineDateTimeFormat("DateTimeFormat_" & strDBTypeSource, "DateTimeFormat_" & strDBTypeDestination, dtFmt_7_121, dtFmt_122_135, dtFmt_123, dtFmt_125, sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)
            j = 0
            strSql2 = " ("
            strSql3 = " values ("

            ' Mapping Stuff
            With frmDBConverter

                ' Init of Mapping Variables
                Call InitMappingVariables(TableFieldArray, ConvertTableMappingArray, fSourceFields, fCrossLoadingTable, frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text, AddFields)
                ' The source table name is used unless cross loading is set, then cmbMySQLTables.
                ' Unlike CopyTableData_Access, txtNewTableDestination is not read here.
                TableAccessName = AccessName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, If(fCrossLoadingTable = "", frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text))
                strSql = "Insert into " & TableAccessName

                dt = CType(frmDBConverter.gridData.DataSource, DataTable)
                If fSourceFields <> fCrossLoadingTable And fCrossLoadingTable <> "" Then
                    copy = True
                    AddFields = True
                    CrossLoadingTable = fCrossLoadingTable
                End If
                ' The value always comes from column i. In copy mode the walk sets j for each
                ' column, and j only chooses the TypeAccess code and the end test. Once the last
                ' mapping entry has cleared copy, later columns keep counting j upward from there.
                For i = 0 To (dt.Columns.Count - 1)
                    dr = dt.Rows(.gridData.CurrentRowIndex)
                    dc = dt.Columns(i)
                    data = dr.Item(dc, DataRowVersion.Current).ToString

                    If copy Then
                        ' Getting the MemTargetField from the ConvertTableMapping-String by stepping through the ConvertTableMapping
                        cSourceFields = CrossLoadingTable
                        cCrossLoadingTable = CrossLoadingTable
                        j = -1
                        ' Same walk as in CopyTableData_Access: the first entry not yet marked XXX
                        ' becomes cSourceFields, and j becomes its zero-based position.
                        Do Until (InStr(cSourceFields, "XXX") = 0 And cCrossLoadingTable <> fCrossLoadingTable)
                            If InStr(cCrossLoadingTable, ",") > 0 Then
                                cSourceFields = Left(cCrossLoadingTable, InStr(cCrossLoadingTable, ",") - 1)
                                cCrossLoadingTable = Mid(cCrossLoadingTable, InStr(cCrossLoadingTable, ",") + 1)
                            Else
                                cSourceFields = cCrossLoadingTable
                                cCrossLoadingTable = String.Empty
                                copy = False
                            End If
                            j = j + 1
                            CrossLoadingTable = Replace(CrossLoadingTable, cSourceFields, "XXX", 1, -1, CompareMethod.Binary)
                        Loop
                    End If

                    Try
                        If IsDBNull(dr.Item(dc, DataRowVersion.Current)) = True Then
                            data = ""
                            j = j + 1
                        Else
                            data = NonNull(data) '' convert Null values to empty string
                            If data <> "" Then
                                data = Replace(data, "'", "''")
                                data = Replace(data, Chr(18), " ")
                                data = Replace(data, vbNullChar, "")
                                ' Set comma in numbers to point
                                If TypeAccess(j + 1) = DataTypeEnum.adSingle Or TypeAccess(j + 1) = DataTypeEnum.adDouble Or TypeAccess(j + 1) = DataTypeEnum.adCurrency Or TypeAccess(j + 1) = DataTypeEnum.adNumeric Then data = Replace(data, ",", ".")
                            End If

                            j = j + 1
                            ' The column keeps its own type: a value taken as a date below is converted as one.
                            Dim TypeOfColumn As String = TypeAccess(j)

                            If ChangeTimestamp2TextColumnFormat And (TypeAccess(j) <> 121 And TypeAccess(j) <> 122 And TypeAccess(j) <> 123 And TypeAccess(j) <> 124 And TypeAccess(j) <> 7 And TypeAccess(j) <> 135) Then
                                If DateTime.TryParse(Convert.ToString(data), Nothing) = True Then
                                    TypeAccess(j) = 122
                                    modSELFMADE.StoreDebugInfo("SUB:  CopyRowData_Access - Valid date: ", CStr(data), "", "", "", "")
                                Else
                                    modSELFMADE.StoreDebugInfo("SUB:  CopyRowData_Access - Invalid date: ", CStr(data), "", "", "", "")
                                End If
                            End If

                            'Format the datetime after converting.
                            data = ConvDateFromSource2Targetformat(data, CDbl(TypeAccess(j)), sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)
                            If Len(data) > 0 And InStr(data, " ") = 0 Then
                                If TypeAccess(j) = 7 Or TypeAccess(j) = 121 Then
                                    data = Replace(data, "/", ".")
                                    data = DateRemoveGarbage(data)
                                    data = Format(CDate(data), dtFmt_7_121)
                                ElseIf TypeAccess(j) = 122 Or TypeAccess(j) = 135 Then
                                    data = Replace(data, "/", ".")
                                    data = DateRemoveGarbage(data)
                                    data = Format(CDate(data), dtFmt_122_135)
                                ElseIf TypeAccess(j) = 123 Then
                                    data = Replace(data, "/", ".")
                                    data = DateRemoveGarbage(data)
                                    data = Format(CDate(data), dtFmt_123)
                                ElseIf TypeAccess(j) = 124 Then
                                    data = Replace(data, "/", ".")
                                    data = DateRemoveGarbage(data)
                                    data = Format(CDate(data), dtFmt_7_121)
                                ElseIf TypeAccess(j) = 125 Then
                                    data = Replace(data, "/", ".")
                                    data = DateRemoveGarbage(data)
                                    data = Format(CDate(data), dtFmt_125)
                                End If
                            End If
                            TypeAccess(j) = TypeOfColumn
                        End If

                        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression7", mLanguageItem.CultureInfo)
                        If frmDBConverter.cmbMappingName.Text <> glbSUBS.msg Then 'The values of the columns will be only copied, if the corresponding column mark is checked
                            For k As Short = 1 To UBound(TableFieldArray)
                                If TableFieldArray(k) = String.Empty Then Exit For
                                If InStr(TableFieldArray(k), dc.ColumnName) > 0 Then
                                    AddFields = True
                                    If InStr(TableFieldArray(k), ",") > 0 Then
                                        Dim CheckPositions As String = TableFieldArray(k)
                                        If ColumnPosition = 0 Then
                                            Do While InStr(CheckPositions, ",") 'The first occurrence of a comma has to be eliminated because of the expression InStr(strFieldName,a,b)-1
                                                CheckPositions = Mid(CheckPositions, InStr(CheckPositions, ",") + 1)
                                                ColumnPosition = ColumnPosition + 1
                                                If InStr(CheckPositions, ",") = 0 Then ColumnPosition = ColumnPosition + 1
                                            Loop
                                        Else
                                            ColumnPosition = ColumnPosition - 1
                                        End If
                                        firstcopyfield = True
                                    Else
                                        firstcopyfield = False
                                    End If
                                    Exit For
                                End If
                                AddFields = False
                            Next k
                        End If

                        If AddFields = True Then
                            If firstcopyfield = False Or (ColumnPosition > 1 And firstcopyfield = True) Then
                                If cSourceFields <> "" Then
                                    strSql2 = strSql2 & "`" & cSourceFields
                                Else
                                    strSql2 = strSql2 & "`" & dt.Columns(i).ColumnName
                                End If
                                ' Code 11 goes in unquoted; codes 7 and 122, and null values
                                ' outside a joined entry, open with # or become NULL; all others
                                ' open with a quote. And binds tighter than Or here too.
                                If TypeAccess(j) = 11 And Not IsDBNull(dr.Item(dc, DataRowVersion.Current)) Then
                                    strSql3 = strSql3 & data.Trim
                                ElseIf TypeAccess(j) = 7 Or TypeAccess(j) = 122 Or IsDBNull(dr.Item(dc, DataRowVersion.Current)) And Not firstcopyfield Then
                                    If data.Trim.Length > 0 Then
                                        strSql3 = strSql3 & "#" & data.Trim
                                    Else
                                        strSql3 = strSql3 & "NULL"
                                    End If
                                Else
                                    strSql3 = strSql3 & "'" & data.Trim
                                End If
                            ElseIf ColumnPosition > 0 And firstcopyfield = True Then
                                If TypeAccess(j) = 11 Then
                                    strSql3 = strSql3 & data.Trim
                                ElseIf TypeAccess(j) = 7 Or TypeAccess(j) = 122 Then
                                    If data.Trim.Length > 0 Then
                                        strSql3 = strSql3 & "#" & data.Trim
                                    Else
                                        strSql3 = strSql3 & "NULL"
                                    End If
                                Else
                                    strSql3 = strSql3 & " " & data.Trim
                                End If
                            End If

                            If ColumnPosition = 0 Or (ColumnPosition <= 1 And firstcopyfield = True) Then
                                ColumnPosition = 0
                                ' j equals the column count only for the last column, which closes
                                ' both lists with ) instead of a comma.
                                If j = dt.Columns.Count Then
                                    strSql2 = strSql2 & "`)"
                                    If TypeAccess(j) = 11 And Not IsDBNull(dr.Item(dc, DataRowVersion.Current)) Then
                                        strSql3 = strSql3 & ")"
                                    ElseIf TypeAccess(j) = 7 Or TypeAccess(j) = 122 Or IsDBNull(dr.Item(dc, DataRowVersion.Current)) And Not firstcopyfield Then
                                        If data.Trim.Length > 0 Then
                                            strSql3 = strSql3 & "#)"
                                        Else
                                            strSql3 = strSql3 & ")"
                                        End If
                                    Else
                                        strSql3 = strSql3 & "')"
                                    End If
                                Else
                                    strSql2 = strSql2 & "`,"
                                    If TypeAccess(j) = 11 And Not IsDBNull(dr.Item(dc, DataRowVersion.Current)) Then
                                        strSql3 = SQLaddString(strSql3, ",")
                                    ElseIf TypeAccess(j) = 7 Or TypeAccess(j) = 122 Or IsDBNull(dr.Item(dc, DataRowVersion.Current)) And Not firstcopyfield Then
                                        If data.Trim.Length > 0 Then
                                            strSql3 = SQLaddString(strSql3, "#,")
                                        Else
                                            strSql3 = SQLaddString(strSql3, ",")
                                        End If
                                    Else
                                        strSql3 = SQLaddString(strSql3, "',")
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        Throw
                    End Try
                Next

            End With

            ' Mapping Stuff
            If Right(strSql2, 1) = "," Then
                strSql2 = Left(strSql2, strSql2.Length - 1)
                strSql2 &= ")"
            End If
            If Right(strSql3, 1) = "," Then
                strSql3 = Left(strSql3, strSql3.Length - 1)
                strSql3 &= ")"
            End If
            strSql = strSql & strSql2 & strSql3 & ChrW(59)
            Debug.WriteLine(strSql)

            If glbSUBS.SimulateConversion = False Then
                modSELFMADE.StoreDebugInfo("SUB:  CopyRow_Access - SQL: ", strSql, "", "", "", "")
                rs = mdlMySQL.cnn2.Execute(strSql)
            Else
                'Display directly for simulate conversion process
                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", mLanguageItem.CultureInfo)
                modSELFMADE.StoreDebugInfo("SUB:  CopyRow_Access - Message   : ", glbSUBS.msg & strSql, "", "", "", "")
            End If
            ' A stop request seen here returns False even though the insert has already run.
            If glbSUBS.StopProcessing Then Exit Function

            Return True

        Catch ex As Exception
            CopyRow_Access = False
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", mLanguageItem.CultureInfo)
            modSELFMADE.StoreDebugInfo("Function:  CopyRow_Access - Message   : ", glbSUBS.msg, "", "", "", "")
            modSELFMADE.StoreDebugInfo("Function:  CopyRow_Access - Message   : ", ex.Message, "", "", "", "")
            If glbSUBS.ShowErrorMsgboxes Then
                MsgBox(glbSUBS.msg & ex.Message, vbCritical)
            End If
            glbSUBS.SimulateConversionSuccess = False
            Exit Function

        End Try

    End Function

    ''' <summary>
    ''' The two exact time texts are replaced before CDate: 00:00:00 becomes today's date and
    ''' 00:00:01 a fixed date in 1990. Any other value passes through unchanged.
    ''' </summary>
    Private Function DateRemoveGarbage(ByVal k As Object) As Object

        If k = "00:00:00" Then
            k = CStr(Today)
        ElseIf k = "00:00:01" Then
            k = CStr(#1/1/1990 12:00:01 AM#)
        End If

        Return k

    End Function

    ''' <summary>
    ''' In simulation nothing is made or reconnected. An existing file is never overwritten. In both
    ''' cases the connection is closed and reopened on dbName through DatabaseProvider. Any error
    ''' returns False after reporting Message19.
    ''' </summary>
    Public Function CreateDB_Access(ByRef cnn As Connection, ByVal dbName As String, ByVal DatabaseProvider As String, ByVal NewDatabaseVersion As String) As Boolean

        Dim mLanguageItem As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Try
            ' Simulation returns True without creating the file or touching the connection.
            If glbSUBS.SimulateConversion Then Return True

            ' The file is created only when no file exists at dbName.
            If System.IO.File.Exists(dbName) = False Then

                AccessCreateDB(dbName, NewDatabaseVersion)

            End If
            cnn.Close()
            ' DatabaseProvider is a format string whose {0} receives dbName; the connection passed
            ' in is reopened on that path.
            ConnectDatabase(cnn, String.Format(DatabaseProvider, dbName))

            Return True

        Catch ex As Exception
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message19", mLanguageItem.CultureInfo)
            modSELFMADE.StoreDebugInfo("SUB:  CreateDB_Access - Message   : ", glbSUBS.msg, "", "", "", "")
            modSELFMADE.StoreDebugInfo("SUB:  CreateDB_Access - Message   : ", ex.Message, "", "", "", "")
            If glbSUBS.ShowErrorMsgboxes Then
                MsgBox(glbSUBS.msg & ex.Message, vbCritical)
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Creates an empty database file at ConnectionPath with the DAO engine. The version text picks
    ''' the format, and any text not listed keeps dbVersion150.
    ''' </summary>
    Public Sub AccessCreateDB(ByVal ConnectionPath As String, ByVal NewDatabaseVersion As String)

        Dim loDAOEngine As DAO.DBEngine = New DAO.DBEngine()
        Dim db As DAO.Database
        Dim DbTypeEnum As DAO.DatabaseTypeEnum = DAO.DatabaseTypeEnum.dbVersion150

        Select Case NewDatabaseVersion
            Case "15"
                DbTypeEnum = DAO.DatabaseTypeEnum.dbVersion150

            Case "14"
                DbTypeEnum = DAO.DatabaseTypeEnum.dbVersion140

            Case "12"
                DbTypeEnum = DAO.DatabaseTypeEnum.dbVersion120

            Case "4"
                DbTypeEnum = DAO.DatabaseTypeEnum.dbVersion40

            Case "3"
                DbTypeEnum = DAO.DatabaseTypeEnum.dbVersion30

            Case "2"
                DbTypeEnum = DAO.DatabaseTypeEnum.dbVersion20

            Case "1.1"
                DbTypeEnum = DAO.DatabaseTypeEnum.dbVersion11

            Case "1"
                DbTypeEnum = DAO.DatabaseTypeEnum.dbVersion10

        End Select

        ' CreateDatabase gets the path, a fixed locale argument and the chosen format. The
        ' database is closed at once; CreateDB_Access then opens the file through its own
        ' connection.
        db = loDAOEngine.CreateDatabase(ConnectionPath, ";LANGID=0x0409;CP=1252;COUNTRY=0", DbTypeEnum)
        db.Close()
        db = Nothing
        loDAOEngine = Nothing
        loDAOEngine = New DAO.DBEngine()
        loDAOEngine = Nothing

    End Sub

End Module
