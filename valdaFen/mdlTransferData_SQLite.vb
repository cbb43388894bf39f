Imports System.Globalization

Module mdlTransferData_SQLite
    ''' <summary>
    ''' Destination table name shared by the methods below. CreateTable_SQLite first sets it in
    ''' quoted form. The index loop and the closing block of that method store it without quotes.
    ''' CopyTableData_SQLite and CopyRow_SQLite rebuild it in quoted form. Its quoting therefore
    ''' depends on which method ran last.
    ''' </summary>
    Public TableSQLiteName As String

    ''' <summary>
    ''' Builds and runs one CREATE TABLE statement for the source table selected in frmDBConverter,
    ''' then its indexes, from the column names in lstAccessTable and the type codes in TypeAccess.
    ''' Returns True on success. Returns False when an exception occurs, or when StopProcessing cuts
    ''' it short, because Exit Function leaves the Boolean result at its default.
    ''' </summary>
    Public Function CreateTable_SQLite() As Boolean
        ' The culture chosen in the language combo selects the localized text of every status and
        ' error message below.
        Dim cci2 = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim PrimaryKey As String = String.Empty
        Dim CreateTableSQLString As String
        Dim rs As ADODB.Recordset
        Dim NumOfEl As Int16
        Dim AutoIncrement As Boolean = False

        Try
            ' The destination text box wins over the source table name when it is not empty. Both
            ' go through SQLiteName, so the stored name is already wrapped in double quotes. For
            ' example, source table My Table with spaces not allowed becomes "My_Table".
            TableSQLiteName = If(Len(frmDBConverter.txtNewTableDestination.Text) = 0, SQLiteName(
                AllowSpecialChars, AllowSpaces, frmDBConverter.cmbAccessTables.Text),
                SQLiteName(AllowSpecialChars, AllowSpaces, frmDBConverter.txtNewTableDestination.Text))

            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message41", cci2.CultureInfo)
            frmDBConverter.txtStatus.Text &= msg & TableSQLiteName & vbNewLine
            ' SQLiteName is applied again to the quoted name. It strips one outer pair of quotes
            ' before wrapping, so the quotes are not doubled. With SchemaNameDestination set to
            ' main by CreateDB_SQLite, this starts as Create Table main."My_Table" (.
            CreateTableSQLString =
                "Create Table " & SchemaNameDestination & "." & SQLiteName(AllowSpecialChars, AllowSpaces, TableSQLiteName) & " ("

            'Prepare SQL-String
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message42", cci2.CultureInfo)
            frmDBConverter.txtStatus.Text &= msg & vbNewLine & "-----------------------" & vbNewLine
            ' Lets the form repaint the status text before the column loop starts.
            Application.DoEvents()

            ' Picks which source-specific index definition array feeds the primary key and CREATE
            ' INDEX steps below. For any other source text, TypeSQLiteIndex keeps whatever it held
            ' before.
            If frmDBConverter.cmbSrcDBtype.Text = "MS Access" Then
                TypeSQLiteIndex = TypeAccessIndex
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "MS SQL Server" Then
                TypeSQLiteIndex = TypeSQLServerIndex
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "MariaDB" Then
                TypeSQLiteIndex = TypeMariaDBIndex
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "MySQL" Then
                TypeSQLiteIndex = TypeMySQLIndex
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "Oracle" Then
                TypeSQLiteIndex = TypeOracleIndex
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "PostgreSQL" Then
                TypeSQLiteIndex = TypePostgreSQLIndex
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "SQLite" Then
                TypeSQLiteIndex = TypeSQLiteIndex
            End If

            'Access-Element-Loop
            For NumOfEl = 0 To frmDBConverter.lstAccessTable.Items.Count - 1

                'Call for datatype
                Dim evalType As String = SQLiteType(CShort(TypeAccess(NumOfEl + 1)), CShort(NumOfEl + 1))

                'Release Field-Definition
                If ((TypeAccess(NumOfEl + 1) = "900") And (evalType = "INT")) Then
                    evalType += " PRIMARY KEY AUTOINCREMENT"
                    AutoIncrement = True
                ElseIf ((TypeAccess(NumOfEl + 1) = "900") And (evalType = "BIGINT")) Then
                    evalType = "INTEGER"
                    evalType += " PRIMARY KEY AUTOINCREMENT"
                    AutoIncrement = True
                ElseIf evalType = "TIMESTAMP" Or evalType = "TIME" Or evalType = "DATE" Or evalType = "DATETIME" Then
                    evalType = "TEXT"
                Else
                    ' A column can join the table-level key only if it is neither date-typed nor
                    ' autoincrement, and only while no autoincrement column has been seen. SQLite
                    ' allows one primary key per table, and an AUTOINCREMENT column already is
                    ' that key.
                    If Not AutoIncrement Then
                        PrimaryKey = DeterminePrimaryKey(PrimaryKey,
                            frmDBConverter.lstAccessTable.Items(NumOfEl), TypeSQLiteIndex)
                    End If
                End If

                ' Each column adds its quoted name and final type. A comma follows every column
                ' except the last.
                CreateTableSQLString &= SQLiteName(AllowSpecialChars, AllowSpaces,
                    frmDBConverter.lstAccessTable.Items(NumOfEl)) & " " & evalType

                If NumOfEl = frmDBConverter.lstAccessTable.Items.Count - 1 Then
                    CreateTableSQLString &= ""
                Else
                    CreateTableSQLString &= ", "
                End If

                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message43", cci2.CultureInfo)
                ' The logged type is computed afresh by SQLiteType, so it shows the type before
                ' the autoincrement and TEXT rewrites. For example, a code 7 column is logged as
                ' TIMESTAMP although it is created as TEXT.
                frmDBConverter.txtStatus.Text &= msg & frmDBConverter.lstAccessTable.Items(NumOfEl) & "/" &
                    SQLiteType(CInt(TypeAccess(NumOfEl + 1)), CShort(NumOfEl + 1)) & vbNewLine
            Next NumOfEl

            ' The PRIMARY KEY clause is added only when key columns were found and no
            ' autoincrement column exists. Key columns collected before a later autoincrement
            ' column are dropped here.
            If PrimaryKey.Length > 0 And Not AutoIncrement Then
                CreateTableSQLString &= ", PRIMARY KEY (" & PrimaryKey & ")"
            End If
            ' Worked example: table People with columns ID (code 900), Name (code 202, length 50)
            ' and Born (code 7) gives Create Table main."People" ("ID" INTEGER PRIMARY KEY
            ' AUTOINCREMENT, "Name" VARCHAR(50), "Born" TEXT);.
            CreateTableSQLString &= ");"

            'Create Table in SQLite-Database
            If Not SimulateConversion Then
                ' In simulation mode nothing runs against the destination connection cnn2; the
                ' statement is only written to the debug log with the Message32 prefix.
                StoreDebugInfo("SUB:  CreateTable_SQLite - SQL: ", CreateTableSQLString, "", "", "", "")
                rs = cnn2.Execute(CreateTableSQLString)
            Else
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cci2.CultureInfo)
                StoreDebugInfo("SUB:  CreateTable_SQLite - Message   : ", msg & CreateTableSQLString, "", "", "", "")
            End If
            ' Stopping here returns False, so CopyTables_SQLite does not copy data into the table.
            If StopProcessing Then
                Exit Function
            End If

            'Create Indexes
            If frmDBConverter.chkCreateIndexMySQL.Checked Then
                ' Index definitions are read from element 1 upward. An array holding only element
                ' 0, or whose element 1 is empty, means there are no indexes to create.
                If UBound(TypeSQLiteIndex) > 0 AndAlso Not IsNothing(TypeSQLiteIndex(1)) Then
                    For NumOfEl = 1 To UBound(TypeSQLiteIndex)
                        Dim UniqueTxt As String = String.Empty
                        ' Entries are expected to start with UNIQUE or INDEX, followed by a name
                        ' and a parenthesized column list. Trace for UNIQUE ix_mail (Email) on
                        ' table People: the statement starts as CREATE UNIQUE INDEX and UniqueTxt
                        ' becomes ix_mail (Email).
                        If InStr(TypeSQLiteIndex(NumOfEl), "UNIQUE") = 1 Then
                            CreateTableSQLString = "CREATE UNIQUE INDEX "
                            UniqueTxt = Replace(TypeSQLiteIndex(NumOfEl), "UNIQUE ", "")
                        ElseIf InStr(TypeSQLiteIndex(NumOfEl), "INDEX") = 1 Then
                            CreateTableSQLString = "CREATE INDEX "
                            UniqueTxt = Replace(TypeSQLiteIndex(NumOfEl), "INDEX ", "")
                        End If
                        ' Keeps the index name before the parenthesis: ix_mail (Email) becomes
                        ' ix_mail followed by a space, which Trim removes later.
                        UniqueTxt = Left(UniqueTxt, InStr(UniqueTxt, "(") - 1)

                        ' The quoted table name is appended and then replaced by the index name
                        ' joined to it. In the trace, CREATE UNIQUE INDEX "People" becomes CREATE
                        ' UNIQUE INDEX "ix_mail_People", so each index name carries its table
                        ' name.
                        CreateTableSQLString &=
                            SQLiteName(AllowSpecialChars, AllowSpaces, TableSQLiteName)
                        ' With the quotes removed from the shared TableSQLiteName, the replacement
                        ' below matches the one quoted occurrence. SQLiteName quotes it again
                        ' wherever it enters SQL.
                        TableSQLiteName = Replace(TableSQLiteName, Chr(34), "")
                        CreateTableSQLString = Replace(CreateTableSQLString, Chr(34) & TableSQLiteName & Chr(34),
                            Chr(34) & UniqueTxt.Trim & "_" & TableSQLiteName & Chr(34))
                        ' Takes the column part starting one character before the first
                        ' parenthesis, which is " (Email)" for the traced entry.
                        UniqueTxt = Mid(TypeSQLiteIndex(NumOfEl), InStr(TypeSQLiteIndex(NumOfEl), "(") - 1)

                        'Remove ("ADD PRIMARY KEY")
                        If InStr(UniqueTxt, ", ADD PRIMARY KEY") > 0 Then
                            ' Everything from ", ADD PRIMARY KEY" on is cut, so a key clause
                            ' carried in the same definition does not reach the index column list.
                            UniqueTxt = Left(UniqueTxt, InStr(UniqueTxt, ", ADD PRIMARY KEY") - 1)
                        End If

                        UniqueTxt = Replace(UniqueTxt, ";", "")
                        ' Normalizes the column list and quotes each name. "),(" groups are first
                        ' merged into one list, then (a, b) becomes (a,b) and then (a","b). The
                        ' next two lines turn it into ("a","b").
                        UniqueTxt = Replace(Replace(Replace(UniqueTxt, "),(", ","), ", ", ","), ",", Chr(34) & "," & Chr(34))
                        UniqueTxt = Replace(UniqueTxt, "(", "(" & Chr(34))
                        UniqueTxt = Replace(UniqueTxt, ")", Chr(34) & ")")
                        ' For the trace, the final statement is CREATE UNIQUE INDEX
                        ' "ix_mail_People" ON "People" ("Email");.
                        CreateTableSQLString &= " ON " & SQLiteName(AllowSpecialChars, AllowSpaces,
                            TableSQLiteName) & " " & UniqueTxt.Trim & ";"
                        ' Each index runs in its own Try. A failing index is logged, and shown
                        ' when ShowErrorMsgboxes is set, and the loop goes on with the next one;
                        ' the table stays created.
                        Try
                            If Not SimulateConversion Then
                                StoreDebugInfo("Sub:  CreateTable_SQLite - SQL: ", CreateTableSQLString, "", "", "", "")
                                rs = cnn2.Execute(CreateTableSQLString)
                            Else
                                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cci2.CultureInfo)
                                StoreDebugInfo("Sub:  CreateTable_SQLite - Message   : ",
                                    msg & CreateTableSQLString, "", "", "", "")
                            End If
                            If StopProcessing Then
                                Exit Function
                            End If
                        Catch ex As Exception
                            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message31", cci2.CultureInfo)
                            Dim msg1 As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message29", cci2.CultureInfo)
                            StoreDebugInfo("SUB:  CreateTable_SQLite - Message   : ", msg, msg1, "", "", "")
                            StoreDebugInfo("SUB:  CreateTable_SQLite - Message   : ", ex.Message, "", "", "", "")
                            If ShowErrorMsgboxes Then
                                MsgBox(msg & vbNewLine & msg1 & vbNewLine & ex.Message, vbCritical)
                            End If
                        End Try
                    Next NumOfEl
                End If
            End If

            ' After a real run, the bare table name is added once to the destination table list
            ' and selected there. CopyTableData_SQLite passes cmbMySQLTables.Text to
            ' InitMappingVariables and uses it for the table name, so it sees the new table.
            If Not SimulateConversion Then
                TableSQLiteName = Replace(TableSQLiteName, Chr(34), "")
                If Not frmDBConverter.cmbMySQLTables.Items.Contains(TableSQLiteName) Then
                    frmDBConverter.cmbMySQLTables.Items.Add(TableSQLiteName)
                End If
                frmDBConverter.cmbMySQLTables.Text = TableSQLiteName
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message38", cci2.CultureInfo)
                frmDBConverter.txtStatus.Text &= msg & TableSQLiteName & vbNewLine
            End If

            CreateTable_SQLite = True
            Application.DoEvents()
        Catch ex As Exception
            ' Any failure outside the index loop lands here. The status shows the table name, and
            ' both the result and SimulateConversionSuccess become False.
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message28", cci2.CultureInfo)
            frmDBConverter.txtStatus.Text &= msg & TableSQLiteName & "." & vbNewLine
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message26", cci2.CultureInfo)
            StoreDebugInfo("Function:  CreateTable_SQLite - Message   : ", msg, "", "", "", "")
            StoreDebugInfo("Function:  CreateTable_SQLite - Message   : ", ex.Message, "", "", "", "")
            If ShowErrorMsgboxes Then
                MsgBox(msg & ex.Message, vbCritical)
            End If
            CreateTable_SQLite = False
            SimulateConversionSuccess = False
        End Try
    End Function

    ''' <summary>
    ''' Copies each record of the selected source table to the destination. It builds one INSERT
    ''' statement per record from the source recordset and runs it on cnn2, then optionally deletes
    ''' the source rows. Any error stops the whole copy, and rows inserted before it stay in place.
    ''' </summary>
    Public Sub CopyTableData_SQLite()
        Dim cci2 = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim SQLString1 As String
        Dim SQLString2 As String
        Dim SQLString3 As String
        Dim SQLString4 As String
        Dim SQLString5 As String
        Dim fld As ADODB.Field
        Dim rsAccess As ADODB.Recordset
        Dim rsMySQL As ADODB.Recordset
        Dim i As Integer
        Dim j As Integer
        Dim Temp As String = ""
        Dim bolInsertMultiple As Object = False
        Dim dtFmt_7_121 As String = String.Empty
        Dim dtFmt_122_135 As String = String.Empty
        Dim dtFmt_123 As String = String.Empty
        Dim dtFmt_125 As String = String.Empty
        Dim sourceCulture As String = String.Empty
        Dim sourceDTfmt As String = String.Empty
        Dim SourceInfo As String = String.Empty
        Dim targetCulture As String = String.Empty
        Dim targetDTfmt As String = String.Empty
        Dim DestInfo As String = String.Empty

        Try
            'Deterine Sourcedatabase Type
            SourceInfo = frmDBConverter.cmbSrcDBtype.Text
            DestInfo = frmDBConverter.cmbDestDBtype.Text
            ' Only the first matching branch runs. MS Access becomes Access, MS SQL Server becomes
            ' SQLServer, and any other text is used unchanged. The results name settings keys:
            ' source MS Access with destination SQLite gives DateTimeFormat_Access and
            ' DateTimeFormat_SQLite.
            If frmDBConverter.cmbSrcDBtype.Text = "MS Access" Then
                SourceInfo = "Access"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS Access" Then
                DestInfo = "Access"
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "MS SQL Server" Then
                SourceInfo = "SQLServer"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS SQL Server" Then
                DestInfo = "SQLServer"
            End If

            ' The format strings and culture values passed here are the ones the record loop later
            ' hands to Format and ConvDateFromSource2Targetformat.
            DetermineDateTimeFormat("DateTimeFormat_" & SourceInfo, "DateTimeFormat_" & DestInfo,
                dtFmt_7_121, dtFmt_122_135, dtFmt_123, dtFmt_125, sourceCulture,
                sourceDTfmt, targetCulture, targetDTfmt)

            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message53", cci2.CultureInfo)
            Dim Message54 As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message54", cci2.CultureInfo)
            Dim Message55 As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message55", cci2.CultureInfo)

            frmDBConverter.txtStatus.Text &= msg & frmDBConverter.cmbAccessTables.Text & " (" & frmDBConverter.cmbSrcDBtype.Text & ") " &
                Message54 & TableSQLiteName & " (" & frmDBConverter.cmbDestDBtype.Text & ") " & Message55 &
                vbNewLine & "------------------------" & vbNewLine

            SQLString1 = String.Empty
            Dim MappingAttrib As Boolean = False
            Dim MappingvalueUsed As Boolean = False
            Dim SignalCount As Int16 = 0
            ' MappingArray is sized by MaxNoOfAttr and is read from index 1 until its first empty
            ' entry.
            Dim MappingArray(MaxNoOfAttr) As String
            Dim MappingArray1(MaxNoOfAttr) As String
            Dim MappingMatchSource As String = String.Empty
            Dim MappingMatchDest As String = String.Empty
            Dim MappingMatchWork As String = String.Empty
            Dim MappingColumnDest As String = String.Empty
            Dim TempStr2 As String = String.Empty

            ' InitMappingVariables receives the source and destination table names.
            ' MappingMatchSource then fills the column-list position of the select below; the
            ' delete step passes * in the same position. MappingMatchDest is the destination
            ' column list used when columns are mapped.
            Call InitMappingVariables(MappingArray, MappingArray1, MappingMatchSource, MappingMatchDest,
                frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text, MappingAttrib)

            SQLString1 = retrieveDataFromSourceTable(MappingMatchSource, SchemaNameSource, frmDBConverter.cmbSrcDBtype.Text, frmDBConverter.cmbAccessTables.Text)

            StoreDebugInfo("SUB:  CopyTableData_SQLite - SQL: ", SQLString1, "", "", "", "")
            ' The select runs on the source connection cnn in simulation mode too; only writes to
            ' the destination are skipped.
            rsAccess = cnn.Execute(SQLString1)

            'Neither display row retrieved nor generate insert/update/delete statement in Simulation-Mode
            If StopProcessing Then
                Exit Sub
            End If
            If SimulateConversion Then
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cci2.CultureInfo)
                StoreDebugInfo("SUB:  CopyTableData_SQLite - Message   : ", msg & SQLString1, "", "", "", "")
            End If

            'If table select does not retrieve records then go on
            If Not rsAccess.EOF Then
                With rsAccess
                    ' i counts records from 1. After the loop it is one past the number copied,
                    ' hence i - 1 in the total.
                    i = 1
                    Do
                        'Displayed-Message
                        msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message52", cci2.CultureInfo)
                        frmDBConverter.txtStatus.Text &= msg & i & vbNewLine & "------------" & vbNewLine

                        'Access-Attribute-Loop
                        TableSQLiteName = SQLiteName(frmDBConverter.chkAllowSpecialChars.Checked,
                            frmDBConverter.chkAllowSpaces.Checked, If(MappingMatchDest = "", If(frmDBConverter.txtNewTableDestination.Text = "", frmDBConverter.cmbAccessTables.Text, frmDBConverter.txtNewTableDestination.Text), frmDBConverter.cmbMySQLTables.Text))
                        j = 0

                        ' SQLString2 holds the statement head, SQLString3 the column list and
                        ' SQLString4 the values list. They are joined once every field has been
                        ' handled.
                        SQLString2 = "Insert into " & TableSQLiteName
                        SQLString3 = " ("
                        SQLString4 = " values ("

                        ' When the mapping's destination list differs from the source list, the
                        ' record is built one destination column per pass of the Do loop below,
                        ' instead of in one pass over all fields.
                        If MappingMatchSource <> MappingMatchDest And MappingMatchDest <> "" Then
                            bolInsertMultiple = True
                            MappingAttrib = True
                            MappingMatchWork = MappingMatchDest
                        End If

                        Do
                            For Each fld In rsAccess.Fields
                                ' Walks the destination list, marking each name already used as
                                ' XXX. Trace with MappingMatchDest a,b,c: the first pass yields a
                                ' with j 0. The second pass skips the XXX entry and yields b with
                                ' j 1. The third yields c with j 2 and clears bolInsertMultiple,
                                ' which ends the Do loop. j is the source field index for that
                                ' column.
                                If bolInsertMultiple Then
                                    MappingColumnDest = MappingMatchWork
                                    TempStr2 = MappingMatchWork
                                    j = -1
                                    ' The loop ends only after it has taken a name without XXX and
                                    ' the rest differs from the full list. This forces at least
                                    ' one step even on the first pass.
                                    Do Until InStr(MappingColumnDest, "XXX") = 0 And TempStr2 <> MappingMatchDest
                                        If InStr(TempStr2, ",") > 0 Then
                                            MappingColumnDest = Left(TempStr2, InStr(TempStr2, ",") - 1)
                                            TempStr2 = Mid(TempStr2, InStr(TempStr2, ",") + 1)
                                        Else
                                            MappingColumnDest = TempStr2
                                            TempStr2 = String.Empty
                                            bolInsertMultiple = False
                                        End If
                                        j += 1
                                        ' Replace marks every occurrence of the name in the
                                        ' working list, so later passes skip it.
                                        MappingMatchWork = Replace(MappingMatchWork, MappingColumnDest, "XXX")
                                    Loop
                                End If

                                Try
                                    ' Before its increment, j is the 0-based source field index;
                                    ' after it, j is the 1-based TypeAccess index. So
                                    ' TypeAccess(j) and rsAccess.Fields(j - 1) refer to the same
                                    ' column for the rest of this iteration.
                                    If IsDBNull(rsAccess.Fields(j).Value) Then
                                        ' A NULL field becomes an empty value and skips all date
                                        ' handling. The value builder below writes NULL for it
                                        ' when it is not part of a combined mapping.
                                        Temp = ""
                                        j += 1

                                    Else
                                        ' Long binary values are not copied; they are written as
                                        ' the text 0.
                                        If rsAccess.Fields(j).Type = ADODB.DataTypeEnum.adLongVarBinary Then
                                            Temp = "0"
                                        Else
                                            Temp = NonNull(rsAccess.Fields(j).Value)
                                            If Temp <> "" Then
                                                ' Single quotes are doubled so the value fits inside
                                                ' a quoted SQL literal. Chr(18) becomes a space and
                                                ' NUL characters are dropped.
                                                Temp = Replace(Temp, "'", "''")
                                                Temp = Replace(Temp, Chr(18), " ")
                                                Temp = Replace(Temp, vbNullChar, "")
                                                ' Non-string values, such as numbers rendered with a
                                                ' culture that uses a decimal comma, get a dot
                                                ' instead: 3,75 becomes 3.75.
                                                If Not TypeOf rsAccess.Fields(j).Value Is String Then Temp = Replace(Temp, ",", ".")
                                            End If
                                        End If

                                        j += 1
                                        ' The column keeps its own type: a value taken as a date below is converted as one.
                                        Dim TypeOfColumn As String = TypeAccess(j)

                                        ' With ChangeTimestamp2TextColumnFormat on, a column whose
                                        ' code is not a date code is still formatted as a
                                        ' timestamp when its text parses as a date under the
                                        ' current culture. Its code is set to 122 for this value
                                        ' only.
                                        If ChangeTimestamp2TextColumnFormat And (TypeAccess(j) <> 121 And TypeAccess(j) <> 122 And
                                           TypeAccess(j) <> 123 And TypeAccess(j) <> 124 And
                                           TypeAccess(j) <> 7 And TypeAccess(j) <> 135) Then
                                            Dim TempDate As DateTime
                                            If Date.TryParse(Temp, TempDate) Then
                                                TypeAccess(j) = 122
                                                StoreDebugInfo("SUB:  CopyTableData_SQLite - Valid date: ", Temp, "", "", "", "")
                                            Else
                                                StoreDebugInfo("SUB:  CopyTableData_SQLite - Invalid date: ", Temp, "", "", "", "")
                                            End If
                                        End If

                                        ' ConvDateFromSource2Targetformat gets the value, its
                                        ' possibly promoted type code, and the culture and format
                                        ' settings from DetermineDateTimeFormat.
                                        Temp = ConvDateFromSource2Targetformat(Temp, TypeAccess(j),
                                            sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)

                                        'Add 'on either side of string (e.g. for check on space)
                                        If Len(Temp) > 0 And InStr(Temp, " ") = 0 Then
                                            If TypeAccess(j) = 7 Or TypeAccess(j) = 121 Then
                                                ' Slashes become dots before CDate parses the text
                                                ' with the current culture. Text CDate cannot read
                                                ' throws, and the rethrow below ends the whole copy.
                                                Temp = Replace(Temp, "/", ".")
                                                Temp = DateRemoveGarbage(Temp)
                                                Temp = Format(CDate(Temp), dtFmt_7_121)

                                            ElseIf TypeAccess(j) = 122 Or TypeAccess(j) = 135 Then
                                                Temp = Replace(Temp, "/", ".")
                                                Temp = DateRemoveGarbage(Temp)
                                                Temp = Format(CDate(Temp), dtFmt_122_135)

                                            ElseIf TypeAccess(j) = 123 Then
                                                Temp = Replace(Temp, "/", ".")
                                                Temp = DateRemoveGarbage(Temp)
                                                Temp = Format(CDate(Temp), dtFmt_123)

                                            ElseIf TypeAccess(j) = 124 Then
                                                Temp = Replace(Temp, "/", ".")
                                                Temp = DateRemoveGarbage(Temp)
                                                Temp = Format(CDate(Temp), dtFmt_7_121)

                                            ElseIf TypeAccess(j) = 125 Then
                                                Temp = Replace(Temp, "/", ".")
                                                Temp = DateRemoveGarbage(Temp)
                                                Temp = Format(CDate(Temp), dtFmt_125)
                                            End If
                                        End If
                                        ' Restores the column's own code, so the same column in
                                        ' the next record starts from it.
                                        TypeAccess(j) = TypeOfColumn
                                    End If

                                    ' The mapping lookup is skipped when the mapping combo shows
                                    ' the localized Expression7 text. MappingAttrib then keeps the
                                    ' value InitMappingVariables gave it.
                                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression7", cci2.CultureInfo)
                                    If (frmDBConverter.cmbMappingName.Text = msg) = False Then
                                        ' Finds the first mapping entry whose text contains the
                                        ' field name. The match is by substring, so a name
                                        ' contained in a longer one also matches. Each
                                        ' non-matching entry passed sets MappingAttrib to False,
                                        ' and a later match sets it back to True.
                                        For UAttrib As Int16 = 1 To UBound(MappingArray)
                                            If MappingArray(UAttrib) = String.Empty Then
                                                Exit For
                                            ElseIf InStr(MappingArray(UAttrib), rsAccess.Fields(j - 1).Name) > 0 Then
                                                MappingAttrib = True

                                                If InStr(MappingArray(UAttrib), ",") > 0 Then
                                                    Dim TempStr As String = MappingArray(UAttrib)
                                                    ' On the first matching field, SignalCount is set to
                                                    ' the number of comma-separated parts in the entry.
                                                    ' Each later match lowers it by one: a,b,c gives 3,
                                                    ' then 2, then 1.
                                                    If SignalCount = 0 Then
                                                        While InStr(TempStr, ",") <> 0
                                                            TempStr = Mid(TempStr, InStr(TempStr, ",") + 1)
                                                            SignalCount += 1
                                                            If InStr(TempStr, ",") = 0 Then
                                                                SignalCount += 1
                                                            End If
                                                        End While
                                                    Else
                                                        SignalCount -= 1
                                                    End If
                                                    MappingvalueUsed = True
                                                Else
                                                    MappingvalueUsed = False
                                                End If

                                                Exit For
                                            Else
                                                MappingAttrib = False
                                            End If

                                        Next UAttrib
                                    End If

                                    'Only process if Attribute is not in Mapping-Array or at number of comma-separated attribute
                                    If MappingAttrib Then
                                        ' VB evaluates And before Or, so this reads
                                        ' MappingvalueUsed = False Or (SignalCount > 1 And
                                        ' MappingvalueUsed). Unmapped fields start a new column
                                        ' and value, and so do the parts of a combined entry while
                                        ' more than one part remains. The last remaining part goes
                                        ' to the ElseIf and is appended after a space.
                                        If MappingvalueUsed = False Or SignalCount > 1 And MappingvalueUsed Then
                                            ' A destination column from the mapping walk names the
                                            ' column; otherwise the source field name is used.
                                            If MappingColumnDest <> "" Then
                                                SQLString3 &= SQLiteName(frmDBConverter.chkAllowSpecialChars.Checked,
                                                    frmDBConverter.chkAllowSpaces.Checked, MappingColumnDest)
                                            Else
                                                SQLString3 &= SQLiteName(frmDBConverter.chkAllowSpecialChars.Checked,
                                                    frmDBConverter.chkAllowSpaces.Checked, rsAccess.Fields(j - 1).Name)
                                            End If

                                            ' A boolean value is written bare. Dates, timestamps
                                            ' and unmapped NULLs open a quote, or become NULL when
                                            ' empty. An empty integer becomes '0, and anything
                                            ' else opens a quote. The matching closing quote is
                                            ' added in the block further down.
                                            If rsAccess.Fields(j - 1).Type = ADODB.DataTypeEnum.adBoolean And Not IsDBNull(rsAccess.Fields(j - 1).Value) Then
                                                SQLString4 &= Temp.Trim
                                            ElseIf rsAccess.Fields(j - 1).Type = ADODB.DataTypeEnum.adDate _
                                               Or rsAccess.Fields(j - 1).Type = ADODB.DataTypeEnum.adDBTimeStamp Or IsDBNull(rsAccess.Fields(j - 1).Value) And Not MappingvalueUsed Then
                                                If (Temp.Trim.Length > 0) Then
                                                    SQLString4 &= "'" & Temp.Trim
                                                Else
                                                    SQLString4 &= "NULL"
                                                End If
                                            ElseIf rsAccess.Fields(j - 1).Type = ADODB.DataTypeEnum.adInteger Then
                                                If (Temp.Trim.Length = 0) Then
                                                    SQLString4 &= "'0"
                                                Else
                                                    SQLString4 &= "'" & Temp.Trim
                                                End If
                                            Else
                                                SQLString4 &= "'" & Temp.Trim
                                            End If

                                        ElseIf SignalCount > 0 And MappingvalueUsed Then
                                            If rsAccess.Fields(j - 1).Type = ADODB.DataTypeEnum.adBoolean Then
                                                SQLString4 &= Temp.Trim
                                            ElseIf rsAccess.Fields(j - 1).Type = ADODB.DataTypeEnum.adDate _
                                               Or rsAccess.Fields(j - 1).Type = ADODB.DataTypeEnum.adDBTimeStamp Then
                                                If (Temp.Trim.Length > 0) Then
                                                    SQLString4 &= " " & Temp.Trim
                                                Else
                                                    SQLString4 &= "NULL"
                                                End If
                                            ElseIf rsAccess.Fields(j - 1).Type = ADODB.DataTypeEnum.adInteger Then
                                                If (Temp.Trim.Length = 0) Then
                                                    SQLString4 &= " 0"
                                                Else
                                                    SQLString4 &= " " & Temp.Trim
                                                End If
                                            Else
                                                SQLString4 &= " " & Temp.Trim
                                            End If
                                        End If

                                        ' With And before Or, this reads SignalCount = 0 Or
                                        ' (SignalCount <= 1 And MappingvalueUsed). The column and
                                        ' value are closed unless a combined mapping still has
                                        ' parts to come, and SignalCount is reset for the next
                                        ' entry.
                                        If SignalCount = 0 Or SignalCount <= 1 And MappingvalueUsed Then
                                            SignalCount = 0

                                            ' j equals the field count only after the last field,
                                            ' which closes both lists with a parenthesis; earlier
                                            ' fields add a comma.
                                            If j = rsAccess.Fields.Count Then
                                                ' The name already ends in a quote from SQLiteName.
                                                ' The quote is removed and added back, so the list
                                                ' carries exactly one quote before the separator.
                                                If Right(SQLString3, 1) = Chr(34) Then
                                                    SQLString3 = Mid(SQLString3, 1, SQLString3.Length - 1)
                                                End If
                                                SQLString3 &= Chr(34) & ")"
                                                ' The closing part matches how the value was opened:
                                                ' bare booleans and NULLs get no quote, and quoted
                                                ' values get their closing quote. For example, a
                                                ' last text field holding O'Neil ends as 'O''Neil').
                                                If rsAccess.Fields(j - 1).Type = ADODB.DataTypeEnum.adBoolean And Not IsDBNull(rsAccess.Fields(j - 1).Value) Then
                                                    SQLString4 &= ")"
                                                ElseIf rsAccess.Fields(j - 1).Type = ADODB.DataTypeEnum.adDate _
                                                    Or rsAccess.Fields(j - 1).Type = ADODB.DataTypeEnum.adDBTimeStamp Or IsDBNull(rsAccess.Fields(j - 1).Value) And Not MappingvalueUsed Then
                                                    If (Temp.Trim.Length > 0) Then
                                                        SQLString4 &= "')"
                                                    Else
                                                        SQLString4 &= ")"
                                                    End If
                                                Else
                                                    SQLString4 &= "')"
                                                End If
                                            Else
                                                If Right(SQLString3, 1) = Chr(34) Then
                                                    SQLString3 = Mid(SQLString3, 1, SQLString3.Length - 1)
                                                End If

                                                SQLString3 &= Chr(34) & ","
                                                If rsAccess.Fields(j - 1).Type = ADODB.DataTypeEnum.adBoolean And Not IsDBNull(rsAccess.Fields(j - 1).Value) Then
                                                    ' SQLaddString appends the separator and checks that
                                                    ' the string grew.
                                                    SQLString4 = SQLaddString(SQLString4, ",")

                                                ElseIf rsAccess.Fields(j - 1).Type = ADODB.DataTypeEnum.adDate _
                                                    Or rsAccess.Fields(j - 1).Type = ADODB.DataTypeEnum.adDBTimeStamp Or IsDBNull(rsAccess.Fields(j - 1).Value) And Not MappingvalueUsed Then
                                                    If (Temp.Trim.Length > 0) Then
                                                        SQLString4 = SQLaddString(SQLString4, "',")
                                                    Else
                                                        SQLString4 &= ","
                                                    End If
                                                Else
                                                    SQLString4 = SQLaddString(SQLString4, "',")
                                                End If
                                            End If
                                        End If
                                    End If

                                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message47", cci2.CultureInfo)
                                    frmDBConverter.txtStatus.Text &= "   " & j & msg & vbNewLine

                                    ' With a differing destination list, only the first field of
                                    ' the For Each is handled per pass. The Do loop repeats, and
                                    ' the mapping walk above picks the field through j.
                                    If MappingMatchSource <> MappingMatchDest And MappingMatchDest <> "" Then
                                        Exit For
                                    End If

                                Catch ex As Exception
                                    ' Rethrowing hands every field error to the outer handler,
                                    ' which ends the copy of this table.
                                    Throw
                                End Try 'Exception handling for name attribute
                            Next
                        Loop Until bolInsertMultiple = False

                        msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message48", cci2.CultureInfo)
                        frmDBConverter.txtStatus.Text &= "SQL-String OK!" & vbNewLine & msg & vbNewLine
                        ' A last field left out of the mapping leaves both lists open after a comma.
                        If Right(SQLString3, 1) = "," Then SQLString3 = Left(SQLString3, SQLString3.Length - 1) & ")"
                        If Right(SQLString4, 1) = "," Then SQLString4 = Left(SQLString4, SQLString4.Length - 1) & ")"
                        ' Example result for fields ID 1 and Name Ann in table People: Insert into
                        ' "People" ("ID","Name") values ('1','Ann');.
                        SQLString2 &= SQLString3 & SQLString4 & ";"
                        Debug.WriteLine(SQLString2)

                        If Not SimulateConversion Then
                            StoreDebugInfo("SUB:  CopyTableData_SQLite - SQL: ", SQLString2, "", "", "", "")
                            ' In simulation mode the insert is only logged. Source rows are still
                            ' read and statements built, so conversion errors in them show up in
                            ' both modes.
                            rsMySQL = cnn2.Execute(SQLString2)
                        Else
                            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cci2.CultureInfo)
                            StoreDebugInfo("SUB:  CopyTableData_SQLite - Message   : ", msg & SQLString2, "", "", "", "")
                        End If

                        If StopProcessing Then
                            Exit Sub
                        End If
                        msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message49", cci2.CultureInfo)
                        frmDBConverter.txtStatus.Text &= msg & vbNewLine

                        'Navigate to next record
                        .MoveNext()
                        i += 1

                        msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message50", cci2.CultureInfo)
                        ' The status bar shows i after MoveNext, which is one more than the
                        ' records finished so far.
                        frmDBConverter.StatusBar1.Panels(2).Text = i & " " & msg
                        Application.DoEvents()

                        ' When LicCheck is False, only the first record is copied; i is 2 right
                        ' after it.
                        If LicCheck = False And i = 2 Then
                            Exit Do
                        End If
                    Loop Until rsAccess.EOF

                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message51", cci2.CultureInfo)
                    frmDBConverter.txtStatus.Text &= msg & vbNewLine & vbNewLine & "Total : " & (i - 1) & " record copied." & vbNewLine

                End With
            End If

            'Delete all records from source table
            If frmDBConverter.optDataDelete.Checked And rsAccess.EOF Then
                ' Source rows are deleted only when the delete option is set and the recordset has
                ' reached its end. An early exit through the LicCheck limit leaves them in place,
                ' while an empty source table also passes this test.
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message39", cci2.CultureInfo)
                frmDBConverter.txtStatus.Text &= msg & vbNewLine & "-------------" & vbNewLine
                ' The delete is made from the select text with * as the column list, by replacing
                ' Select * from. It therefore depends on retrieveDataFromSourceTable returning
                ' that exact wording; otherwise the select text is left unchanged. The statement
                ' runs on the source connection cnn.
                SQLString5 = Replace(retrieveDataFromSourceTable("*", SchemaNameSource, frmDBConverter.cmbSrcDBtype.Text,
                    frmDBConverter.cmbAccessTables.Text), "Select * from", "Delete from")
                If Not SimulateConversion Then
                    StoreDebugInfo("SUB:  CopyTableData_SQLite - SQL: ", SQLString5, "", "", "", "")
                    rsAccess = cnn.Execute(SQLString5)
                Else
                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cci2.CultureInfo)
                    StoreDebugInfo("SUB:  CopyTableData_SQLite - Message   : ",
                        msg & SQLString5, "", "", "", "")
                End If

                'Neither display row retrieved nor generate insert/update/delete statement in Simulation-Mode
                If StopProcessing Then
                    Exit Sub
                End If
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message40", cci2.CultureInfo)
                frmDBConverter.txtStatus.Text &= msg & vbNewLine & "-------------" & vbNewLine
            End If

        Catch ex As Exception
            ' Any failure in the copy ends here, marks the simulation as unsuccessful, and leaves
            ' the record total unwritten.
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cci2.CultureInfo)
            StoreDebugInfo("SUB:  CopyTableData_SQLite - Message   : ", msg, "", "", "", "")
            StoreDebugInfo("SUB:  CopyTableData_SQLite - Message   : ", ex.Message, "", "", "", "")
            If ShowErrorMsgboxes Then
                MsgBox(msg & ex.Message, vbCritical)
            End If
            SimulateConversionSuccess = False
        End Try
    End Sub

    ''' <summary>
    ''' Returns SqlString with SqlFragm appended. The result equals the input only when the fragment
    ''' is empty or Nothing, in which case the Stop statement halts in the debugger. Every call in
    ''' this module passes , or ',.
    ''' </summary>
    Private Function SQLaddString(ByVal SqlString As String, ByVal SqlFragm As String) As String
        Dim Temp As String = SqlString
        SqlString &= SqlFragm

        If Temp = SqlString Then
            Application.DoEvents()
            Stop
        End If

        Return SqlString
    End Function

    ''' <summary>
    ''' Maps a numeric column type code to the SQLite type text used in CREATE TABLE; any code not
    ''' listed becomes TEXT. VARCHAR lengths for codes 200 and 202 come from TypeAccessLength at the
    ''' given 1-based column index, so a length of 50 gives VARCHAR(50). iTypeAccess is ByRef but is
    ''' never changed.
    ''' </summary>
    Private Function SQLiteType(ByRef iTypeAccess As Short, TypeAccessIndex As Short) As String
        Select Case iTypeAccess
            Case 900
                SQLiteType = "BIGINT"
            Case 17
                SQLiteType = "CHAR(255)"
            Case 2
                SQLiteType = "SMALLINT"
            Case 3  'Int
                SQLiteType = "INTEGER"
            Case 4
                SQLiteType = "FLOAT"
            Case 5
                SQLiteType = "float8"
            Case 72
                SQLiteType = "CHAR(38)"
            Case 131
                SQLiteType = "float8"
            Case 202
                SQLiteType = "VARCHAR(" & TypeAccessLength(TypeAccessIndex) & ")"
            Case 203
                SQLiteType = "TEXT"
            Case 7  'Time Stamp
                SQLiteType = "TIMESTAMP"
            Case 6
                SQLiteType = "VARCHAR(255)"
            Case 11
                SQLiteType = "BOOLEAN"
            Case 200
                SQLiteType = "VARCHAR(" & TypeAccessLength(TypeAccessIndex) & ")"
            Case 205
                SQLiteType = "TEXT"
            Case 121
                SQLiteType = "DATE"
            Case 122
                SQLiteType = "TIMESTAMP"
            Case 123
                SQLiteType = "CHAR(50)"
            Case 124
                SQLiteType = "TIMESTAMP"
            Case 135
                SQLiteType = "TIMESTAMP"
            Case 125
                SQLiteType = "CHAR(50)"
            Case Else
                SQLiteType = "TEXT"
        End Select
    End Function

    ''' <summary>
    ''' Returns NOT NULL when the column's TypeAccessNullable flag is True and default NULL
    ''' otherwise. It shows the result in a message box on each call.
    ''' </summary>
    Private Function FindNullable(ByRef NumOfEl As Int16) As String
        Dim tmp
        If TypeAccessNullable(NumOfEl) Then
            tmp = "NOT NULL"
        Else
            tmp = "default NULL"
        End If
        MsgBox(tmp, MsgBoxStyle.Information)
        FindNullable = tmp
    End Function

    ''' <summary>
    ''' Turns a name into a double-quoted SQLite identifier. Spaces and the characters - ( ) : ;
    ''' become underscores unless allowed, and listed keywords get the suffix _c. One outer pair of
    ''' quotes is dropped, inner quotes are doubled, and the result is wrapped in quotes. Example:
    ''' Date becomes "Date_c", and the quoted input "Orders" gives "Orders" again, so a second call
    ''' changes nothing.
    ''' </summary>
    Private Function SQLiteName(AllowSpecialChars As Boolean, AllowSpaces As Boolean, tmp As Object) As Object
        If Not AllowSpaces Then
            tmp = Replace(tmp, " ", "_")
        End If

        If Not AllowSpecialChars Then
            tmp = Replace(tmp, "-", "_")
            tmp = Replace(tmp, "(", "_")
            tmp = Replace(tmp, ")", "_")
            tmp = Replace(tmp, ":", "_")
            tmp = Replace(tmp, ";", "_")
        End If

        ' The keyword check sees the name after the replacements. With spaces not allowed, not
        ' null has already become not_null and no longer matches.
        If Not ReservedWords(tmp) Then tmp &= "_c"

        If Left(tmp, 1) = Chr(34) Then tmp = Mid(tmp, 2)
        If Right(tmp, 1) = Chr(34) Then tmp = Mid(tmp, 1, tmp.length - 1)
        ' Collapsing doubled quotes first keeps an already escaped name from being escaped again:
        ' a""b and a"b both end as a""b.
        tmp = Replace(Replace(tmp, Chr(34) & Chr(34), Chr(34)), Chr(34), Chr(34) & Chr(34))
        tmp = Chr(34) & tmp & Chr(34)
        Return tmp
    End Function

    ''' <summary>
    ''' Appends the quoted AttribName to the comma-separated key list when any index definition
    ''' contains PRIMARY KEY (AttribName) written exactly so. A definition naming several columns in
    ''' one pair of parentheses does not match a single name. Example: with an entry containing
    ''' PRIMARY KEY (ID), column ID gives "ID"; a second key column Code then gives "ID", "Code".
    ''' </summary>
    Private Function DeterminePrimaryKey(PrimaryKey As String, AttribName As String,
            TypeSQLiteIndex() As String) As String
        Dim i As Int16
        For i = 1 To UBound(TypeSQLiteIndex)
            If InStr(TypeSQLiteIndex(i), "PRIMARY KEY (" & AttribName & ")") > 0 Then
                ' The key names the column as CREATE TABLE names it.
                If PrimaryKey.Length = 0 Then
                    PrimaryKey = SQLiteName(AllowSpecialChars, AllowSpaces, AttribName)
                Else
                    PrimaryKey &= ", " & SQLiteName(AllowSpecialChars, AllowSpaces, AttribName)
                End If

            End If
        Next
        Return PrimaryKey
    End Function

    ''' <summary>
    ''' Returns False for the listed words, compared in lower case, and True for any other name.
    ''' SQLiteName appends _c when it returns False.
    ''' </summary>
    Private Function ReservedWords(ByRef strTemp) As Boolean
        ReservedWords = True
        Select Case LCase(strTemp)
            Case "int", "bigint", "update", "null", "not null"
                ReservedWords = False
            Case "set", "select", "float", "double"
                ReservedWords = False
            Case "date", "datetime", "default"
                ReservedWords = False
        End Select
    End Function

    ''' <summary>
    ''' Prepares a SQLite destination. It creates the file through SQLiteCreateDB when the file does
    ''' not exist yet, and closes the passed connection. It then points the stored connection string
    ''' at the new DSN and loads the destination table list through GetDBTables_SQLite. In
    ''' simulation mode it returns True at once without touching anything.
    ''' </summary>
    Public Function CreateDB_SQLite(ByRef cnn As ADODB.Connection, ByVal dbName As String,
            ByVal NewDSNName As String) As Boolean
        Dim cci2 = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim Ret As Boolean = False
        Try
            If SimulateConversion Then Return True
            If System.IO.File.Exists(dbName) Then
            Else
                SQLiteCreateDB(dbName)
            End If

            cnn.Close()

            ' main is SQLite's name for the primary database schema; CreateTable_SQLite prefixes
            ' every new table with it.
            SchemaNameDestination = "main"

            Dim CnText As String = frmDBConverter.txtDestDBName.Tag
            ' The connection string kept in the Tag has its Data Source switched from the current
            ' destination DSN to the new DSN name. The replacement matches only when the Tag holds
            ' Data Source= followed by exactly that text.
            CnText = Replace(CnText, "Data Source=" & frmDBConverter.txtDsnDestination.Text,
                "Data Source=" & frmDBConverter.txtNewDsnNameDestination.Text)
            ' The new DSN names its own file: the connected one's Initial Catalog goes.
            CnText = Split(CnText, ";Initial Catalog=")(0)
            frmDBConverter.txtDestDBName.Tag = CnText

            Ret = GetDBTables_SQLite(cnn, frmDBConverter.txtDestDBName,
                DB2Tables, Trim(frmDBConverter.txtUsernameDestination.Text),
                frmDBConverter.chkAllTablesDest, SchemaNameDestination)
            ' True is returned whenever the steps above finish without an exception, whatever
            ' GetDBTables_SQLite returned.
            Return True
        Catch ex As Exception
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message19", cci2.CultureInfo)
            StoreDebugInfo("SUB:  CreateDB_Access - Message   : ", msg, "", "", "", "")
            StoreDebugInfo("SUB:  CreateDB_Access - Message   : ", ex.Message, "", "", "", "")
            If ShowErrorMsgboxes Then
                MsgBox(msg & ex.Message, vbCritical)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes a one-line command script to dummy.cmd in the TEMP folder, runs it through RunProcess
    ''' and deletes it. The line starts sqlite3.exe from the bin folder under HOMEPath, with dbName
    ''' as its argument and the script file itself as standard input. Errors are logged here and not
    ''' passed on, so CreateDB_SQLite carries on after a failure.
    ''' </summary>
    Public Sub SQLiteCreateDB(ByVal dbName As String)
        Dim cci2 = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Try
            Dim fileName As String = Environ("TEMP") & IO.Path.DirectorySeparatorChar & "dummy.cmd"

            Dim fileStream As System.IO.FileStream =
                System.IO.File.Open(fileName, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write)
            ' OpenOrCreate keeps an existing file's bytes, so truncating to zero stops text left
            ' from an earlier run from following the new line.
            fileStream.SetLength(0)

            ' Each path is wrapped in double quotes, so folders with spaces survive the command
            ' line.
            Dim cmdString As String = Chr(34) & HOMEPath & IO.Path.DirectorySeparatorChar & "bin" & IO.Path.DirectorySeparatorChar &
                "sqlite3.exe" & Chr(34) & " " & Chr(34) & dbName & Chr(34) & " < " & Chr(34) & fileName & Chr(34)
            Dim sw = New System.IO.StreamWriter(fileStream)
            sw.WriteLine(cmdString)
            sw.Flush()
            sw.Close()
            fileStream.Close()

            RunProcess(1, fileName, "")
            System.IO.File.Delete(fileName)
        Catch ex As Exception
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cci2.CultureInfo)
            StoreDebugInfo("SUB:  SQLiteCreateDB - Message   : ", msg, "", "", "", "")
            StoreDebugInfo("SUB:  SQLiteCreateDB - Message   : ", ex.Message, "", "", "", "")
            If ShowErrorMsgboxes Then
                MsgBox(msg & ex.Message, vbCritical)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies each table listed in the source combo. For each one it selects the table and creates
    ''' it in SQLite. Only when creation succeeded does it copy the data and clear both grids.
    ''' </summary>
    Public Sub CopyTables_SQLite()
        Dim cci2 = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Try
            Dim Index As Int16
            With frmDBConverter
                For Index = 0 To .cmbAccessTables.Items.Count - 1
                    ' VB evaluates the For bound once, so the count is checked again on each pass
                    ' in case the list got shorter while a table was being copied.
                    If Index > .cmbAccessTables.Items.Count - 1 Then Exit For
                    ' When LicCheck is False, only the first table is converted.
                    If LicCheck = False And Index = 1 Then Exit For
                    ' CreateTable_SQLite and CopyTableData_SQLite both read the selected table
                    ' from this combo, so selecting it picks the table they work on.
                    .cmbAccessTables.SelectedIndex = CInt(Index)
                    If CreateTable_SQLite() Then
                        CopyTableData_SQLite()
                        Call ClearDataGrid(.gridData)
                        Call ClearDataGrid(.gridDataMySQL)
                        Application.DoEvents()
                    End If
                Next
            End With
        Catch ex As Exception
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cci2.CultureInfo)
            StoreDebugInfo("SUB:  CopyTables_SQLite - Message   : ", msg, "", "", "", "")
            StoreDebugInfo("SUB:  CopyTables_SQLite - Message   : ", ex.Message, "", "", "", "")
            If ShowErrorMsgboxes Then
                MsgBox(msg & ex.Message, vbCritical)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the row currently selected in gridData into the destination table, building the
    ''' INSERT from the grid's DataTable values instead of a source recordset. Values are typed by
    ''' TypeAccess codes rather than ADO field types: 11 is written bare, while 7 and 122 are quoted
    ''' or NULL. Returns True when the statement ran or was logged.
    ''' </summary>
    Public Function CopyRow_SQLite() As Boolean
        Dim cci2 = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim SQLString2 As String
        Dim SQLString3 As String
        Dim SQLString4 As String
        Dim rsMySQL As ADODB.Recordset
        Dim Temp
        Dim i As Int32
        Dim j As Int32
        Dim dtTable As System.Data.DataTable
        Dim dtRow As System.Data.DataRow
        Dim dtColumn As System.Data.DataColumn
        Dim dtFmt_7_121 As String = String.Empty
        Dim dtFmt_122_135 As String = String.Empty
        Dim dtFmt_123 As String = String.Empty
        Dim dtFmt_125 As String = String.Empty
        Dim sourceCulture As String = String.Empty
        Dim sourceDTfmt As String = String.Empty
        Dim targetCulture As String = String.Empty
        Dim targetDTfmt As String = String.Empty
        Dim bolInsertMultiple As Object = False
        Dim SourceInfo As String = String.Empty
        Dim DestInfo As String = String.Empty
        Dim MappingMatchWork As String = String.Empty
        Dim MappingColumnDest As String = String.Empty
        Dim TempStr2 As String = String.Empty

        Try
            'Deterine Sourcedatabase Type
            SourceInfo = frmDBConverter.cmbSrcDBtype.Text
            DestInfo = frmDBConverter.cmbDestDBtype.Text
            If frmDBConverter.cmbSrcDBtype.Text = "MS Access" Then
                SourceInfo = "Access"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS Access" Then
                DestInfo = "Access"
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "MS SQL Server" Then
                SourceInfo = "SQLServer"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS SQL Server" Then
                DestInfo = "SQLServer"
            End If

            DetermineDateTimeFormat("DateTimeFormat_" & SourceInfo, "DateTimeFormat_" & DestInfo,
                dtFmt_7_121, dtFmt_122_135, dtFmt_123, dtFmt_125, sourceCulture,
                sourceDTfmt, targetCulture, targetDTfmt)

            ' j counts handled columns. TypeAccess(j + 1) is the current column's code before the
            ' increment, and TypeAccess(j) after it.
            j = 0 'make sure to complete timestamp-fields
            SQLString3 = " ("
            SQLString4 = " values ("

            Dim MappingAttrib As Boolean = False
            Dim MappingvalueUsed As Boolean = False
            Dim SignalCount As Int16 = 0
            Dim MappingArray(MaxNoOfAttr) As String
            Dim MappingArray1(MaxNoOfAttr) As String
            Dim MappingMatchSource As String = String.Empty
            Dim MappingMatchDest As String = String.Empty
            Call InitMappingVariables(MappingArray, MappingArray1, MappingMatchSource, MappingMatchDest,
                frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text, MappingAttrib)
            ' Without a mapping the table is named after the source table; the new-table text box
            ' is not consulted here, unlike in CopyTableData_SQLite.
            TableSQLiteName = SQLiteName(frmDBConverter.chkAllowSpecialChars.Checked,
                frmDBConverter.chkAllowSpaces.Checked, If(MappingMatchDest = "", frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text))
            SQLString2 = "Insert into " & TableSQLiteName

            ' gridData's DataSource must be a DataTable. The row used for every column is the
            ' grid's CurrentRowIndex.
            dtTable = frmDBConverter.gridData.DataSource

            ' As in CopyTableData_SQLite, a destination list that differs from the source list
            ' switches on the XXX-marking walk. Here it runs once per DataTable column.
            If MappingMatchSource <> MappingMatchDest And MappingMatchDest <> "" Then
                bolInsertMultiple = True
                MappingAttrib = True
                MappingMatchWork = MappingMatchDest

            End If

            For i = 0 To dtTable.Columns.Count - 1

                dtRow = dtTable.Rows(frmDBConverter.gridData.CurrentRowIndex)
                dtColumn = dtTable.Columns(i)
                ' Temp is untyped, so the string methods used on it later are bound at run time.
                Temp = dtRow(dtColumn, DataRowVersion.Current).ToString

                If bolInsertMultiple Then
                    MappingColumnDest = MappingMatchWork
                    TempStr2 = MappingMatchWork
                    j = -1
                    Do Until InStr(MappingColumnDest, "XXX") = 0 And TempStr2 <> MappingMatchDest
                        If InStr(TempStr2, ",") > 0 Then
                            MappingColumnDest = Left(TempStr2, InStr(TempStr2, ",") - 1)
                            TempStr2 = Mid(TempStr2, InStr(TempStr2, ",") + 1)
                        Else
                            MappingColumnDest = TempStr2
                            TempStr2 = String.Empty
                            bolInsertMultiple = False
                        End If
                        j = j + 1
                        MappingMatchWork = Replace(MappingMatchWork, MappingColumnDest, "XXX")
                    Loop
                End If

                Try
                    If IsDBNull(dtRow(dtColumn, DataRowVersion.Current)) Then
                        Temp = ""
                        j = j + 1

                    Else

                        Temp = NonNull(Temp)
                        If Temp <> "" Then
                            Temp = Replace(Temp, "'", "''")
                            Temp = Replace(Temp, Chr(18), " ")
                            Temp = Replace(Temp, vbNullChar, "")
                            ' Only single, double, currency and numeric columns have their decimal
                            ' comma turned into a dot; a text value keeps its commas. Example:
                            ' 12,5 in a double column becomes 12.5.
                            If TypeAccess(j + 1) = ADODB.DataTypeEnum.adSingle Or TypeAccess(j + 1) = ADODB.DataTypeEnum.adDouble Or TypeAccess(j + 1) = ADODB.DataTypeEnum.adCurrency Or TypeAccess(j + 1) = ADODB.DataTypeEnum.adNumeric Then Temp = Replace(Temp, ",", ".")
                        End If
                        j = j + 1
                        ' The column keeps its own type: a value taken as a date below is converted as one.
                        Dim TypeOfColumn As String = TypeAccess(j)

                        ' With ChangeTimestamp2TextColumnFormat on, a non-date column whose text
                        ' parses as a date is formatted as code 122 for this value only.
                        If ChangeTimestamp2TextColumnFormat And (TypeAccess(j) <> 121 And TypeAccess(j) <> 122 And
                            TypeAccess(j) <> 123 And TypeAccess(j) <> 124 And
                            TypeAccess(j) <> 7 And TypeAccess(j) <> 135) Then
                            Dim TempDate As DateTime
                            If Date.TryParse(Convert.ToString(Temp), TempDate) Then
                                TypeAccess(j) = 122
                                StoreDebugInfo("SUB:  CopyRowData_SQLite - Valid date: ", Temp, "", "", "", "")
                            Else
                                StoreDebugInfo("SUB:  CopyRowData_SQLite - Invalid date: ", Temp, "", "", "", "")
                            End If
                        End If

                        Temp = ConvDateFromSource2Targetformat(Temp, TypeAccess(j), sourceCulture,
                            sourceDTfmt, targetCulture, targetDTfmt)

                        ' Uses the same per-code formats as CopyTableData_SQLite. Values
                        ' containing a space are left as the conversion returned them.
                        If Len(Temp) > 0 And InStr(Temp, " ") = 0 Then
                            If TypeAccess(j) = 7 Or TypeAccess(j) = 121 Then
                                Temp = Replace(Temp, "/", ".")
                                Temp = DateRemoveGarbage(Temp)
                                Temp = Format(CDate(Temp), dtFmt_7_121)
                            ElseIf TypeAccess(j) = 122 Or TypeAccess(j) = 135 Then
                                Temp = Replace(Temp, "/", ".")
                                Temp = DateRemoveGarbage(Temp)
                                Temp = Format(CDate(Temp), dtFmt_122_135)
                            ElseIf TypeAccess(j) = 123 Then
                                Temp = Replace(Temp, "/", ".")
                                Temp = DateRemoveGarbage(Temp)
                                Temp = Format(CDate(Temp), dtFmt_123)
                            ElseIf TypeAccess(j) = 124 Then
                                Temp = Replace(Temp, "/", ".")
                                Temp = DateRemoveGarbage(Temp)
                                Temp = Format(CDate(Temp), dtFmt_7_121)
                            ElseIf TypeAccess(j) = 125 Then
                                Temp = Replace(Temp, "/", ".")
                                Temp = DateRemoveGarbage(Temp)
                                Temp = Format(CDate(Temp), dtFmt_125)
                            End If

                        End If
                        TypeAccess(j) = TypeOfColumn

                    End If

                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression7", cci2.CultureInfo)
                    ' Same mapping lookup and SignalCount counting as in CopyTableData_SQLite,
                    ' matching on the DataTable column name.
                    If (frmDBConverter.cmbMappingName.Text = msg) = False Then
                        For UAttrib As Int16 = 1 To UBound(MappingArray)
                            If MappingArray(UAttrib) = String.Empty Then Exit For
                            If InStr(MappingArray(UAttrib), dtColumn.ColumnName) > 0 Then
                                MappingAttrib = True

                                If InStr(MappingArray(UAttrib), ",") > 0 Then
                                    Dim TempStr1 As String = MappingArray(UAttrib)
                                    If SignalCount = 0 Then
                                        While InStr(TempStr1, ",") <> 0
                                            TempStr1 = Mid(TempStr1, InStr(TempStr1, ",") + 1)
                                            SignalCount += 1
                                            If InStr(TempStr1, ",") = 0 Then
                                                SignalCount += 1
                                            End If
                                        End While
                                    Else
                                        SignalCount -= 1
                                    End If
                                    MappingvalueUsed = True
                                Else
                                    MappingvalueUsed = False
                                End If
                                Exit For
                            Else
                                MappingAttrib = False
                            End If
                        Next
                    End If

                    'Only process if Attribute is not in Mapping-Array or at number of comma-separated attribute
                    If MappingAttrib Then
                        ' And binds tighter than Or here as well. Unmapped columns, and the parts
                        ' of a combined entry while more than one is left, open a new value.
                        If MappingvalueUsed = False Or SignalCount > 1 And MappingvalueUsed Then
                            If MappingColumnDest <> "" Then
                                SQLString3 &= SQLiteName(AllowSpecialChars, AllowSpaces,
                                    MappingColumnDest)
                            Else
                                SQLString3 &= SQLiteName(AllowSpecialChars, AllowSpaces,
                                    dtTable.Columns(i).ColumnName)
                            End If
                            ' Code 11 values are written bare. Codes 7 and 122, and unmapped
                            ' NULLs, are quoted or become NULL when empty. Anything else is
                            ' quoted, so an empty integer is written as '' rather than the '0 of
                            ' the recordset copy.
                            If TypeAccess(j) = 11 And Not IsDBNull(dtRow(dtColumn, DataRowVersion.Current)) Then
                                SQLString4 &= Temp.Trim
                            ElseIf TypeAccess(j) = 7 Or TypeAccess(j) = 122 Or IsDBNull(dtRow(dtColumn, DataRowVersion.Current)) And Not MappingvalueUsed Then
                                If Temp.Trim.Length > 0 Then
                                    SQLString4 &= "'" & Temp.Trim
                                Else
                                    SQLString4 &= "NULL"
                                End If
                            Else
                                SQLString4 &= "'" & Temp.Trim
                            End If
                        ElseIf SignalCount > 0 And MappingvalueUsed Then
                            If TypeAccess(j) = 11 Then
                                SQLString4 &= Temp.Trim
                            ElseIf TypeAccess(j) = 7 Or TypeAccess(j) = 122 Then
                                If Temp.Trim.Length > 0 Then
                                    SQLString4 &= " " & Temp.Trim
                                Else
                                    SQLString4 &= "NULL"
                                End If
                            Else
                                SQLString4 &= " " & Temp.Trim
                            End If
                        End If


                        If SignalCount = 0 Or SignalCount <= 1 And MappingvalueUsed Then
                            SignalCount = 0

                            ' j reaches the column count at the last column, which closes both
                            ' lists. Here the column names keep their closing quote from
                            ' SQLiteName, and ) follows directly.
                            If j = dtTable.Columns.Count Then
                                SQLString3 &= ")"
                                If TypeAccess(j) = 11 And Not IsDBNull(dtRow(dtColumn, DataRowVersion.Current)) Then
                                    SQLString4 &= ")"
                                ElseIf TypeAccess(j) = 7 Or TypeAccess(j) = 122 Or IsDBNull(dtRow(dtColumn, DataRowVersion.Current)) And Not MappingvalueUsed Then
                                    If Temp.Trim.Length > 0 Then
                                        SQLString4 &= "')"
                                    Else
                                        SQLString4 &= ")"
                                    End If
                                Else
                                    SQLString4 &= "')"
                                End If
                            Else
                                SQLString3 &= ","
                                If TypeAccess(j) = 11 And Not IsDBNull(dtRow(dtColumn, DataRowVersion.Current)) Then
                                    SQLString4 = SQLaddString(SQLString4, ",")

                                ElseIf TypeAccess(j) = 7 Or TypeAccess(j) = 122 Or IsDBNull(dtRow(dtColumn, DataRowVersion.Current)) And Not MappingvalueUsed Then
                                    If Temp.Trim.Length > 0 Then
                                        SQLString4 = SQLaddString(SQLString4, "',")
                                    Else
                                        SQLString4 = SQLaddString(SQLString4, ",")
                                    End If
                                Else
                                    SQLString4 = SQLaddString(SQLString4, "',")
                                End If
                            End If
                        End If
                    End If


                Catch
                    Throw
                End Try

            Next 'Numberofel

            ' A list left ending in a comma, because its last column was not written, is closed
            ' here.
            If Right(SQLString3, 1) = "," Then
                SQLString3 = Left(SQLString3, SQLString3.Length - 1)
                SQLString3 = SQLString3 & ")"
            End If
            If Right(SQLString4, 1) = "," Then
                SQLString4 = Left(SQLString4, SQLString4.Length - 1)
                SQLString4 = SQLString4 & ")"
            End If
            ' Example: a row with ID 7 and Name Ann, neither of code 11, 7 or 122, gives Insert
            ' into "People" ("ID","Name") values ('7','Ann');.
            SQLString2 = SQLString2 & SQLString3 & SQLString4 & ";"
            Debug.WriteLine(SQLString2)

            'Create Dataset
            If Not SimulateConversion Then
                StoreDebugInfo("SUB:  CopyRow_SQLite - SQL: ", SQLString2, "", "", "", "")
                rsMySQL = cnn2.Execute(SQLString2)
            Else
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cci2.CultureInfo)
                StoreDebugInfo("SUB:  CopyRow_SQLite - Message   : ", msg & SQLString2, "", "", "", "")
            End If

            ' Stopping after the statement ran still returns False, since the Boolean result keeps
            ' its default.
            If StopProcessing Then
                Exit Function
            End If

            Return True

        Catch ex As Exception
            ' A failure returns False and marks the simulation as unsuccessful.
            CopyRow_SQLite = False
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cci2.CultureInfo)
            StoreDebugInfo("Function:  CopyRow_SQLite - Message   : ", msg, "", "", "", "")
            StoreDebugInfo("Function:  CopyRow_SQLite - Message   : ", ex.Message, "", "", "", "")
            If ShowErrorMsgboxes Then
                MsgBox(msg & ex.Message, vbCritical)
            End If
            SimulateConversionSuccess = False
        End Try

    End Function

    ''' <summary>
    ''' Replaces the bare times 00:00:00 and 00:00:01 with today's date and with the fixed date
    ''' literal below. Callers reach this only for values without a space. Both are rendered as text
    ''' in the current culture, so the callers' CDate reads them back. Any other value is returned
    ''' unchanged.
    ''' </summary>
    Private Function DateRemoveGarbage(ByVal k)
        If k = "00:00:00" Then
            k = CStr(Today)
        ElseIf k = "00:00:01" Then
            k = CStr(#1/1/1990 12:00:01 AM#)
        End If
        DateRemoveGarbage = k
    End Function

End Module
