Imports System.Globalization

''' <summary>
''' Holds the MariaDB side of a conversion. CreateTable_MariaDB builds and runs a CREATE TABLE for
''' the table selected on frmDBConverter. CopyTableData_MariaDB reads that source table over cnn and
''' writes one INSERT per record over cnn2. CopyTables_MariaDB runs the pair for each listed table.
''' All of them share state through form controls and module-wide values such as TableMariaDBName,
''' TypeAccess, SimulateConversion and StopProcessing, so for a given table CreateTable_MariaDB has
''' to run before the data copy: it sets TableMariaDBName and selects the new name in
''' cmbMySQLTables, which the copy step reads back.
''' </summary>
Friend Module mdlTransferData_MariaDB

    ''' <summary>
    ''' Destination table name as built by MariaDBName, so normally wrapped in backticks.
    ''' CreateTable_MariaDB sets it and, outside simulation, strips the backticks again after the
    ''' CREATE. The copy methods recompute it for every record or row.
    ''' </summary>
    Public TableMariaDBName As String

    ''' <summary>
    ''' Returns True once the statement was built and either sent or, in simulation mode, only
    ''' logged. An error raised by the CREATE itself is caught by the inner handler and logged, so
    ''' the function still returns True and the name is still registered. It returns False when
    ''' anything else throws, and also when StopProcessing cuts it short, because the jump to
    ''' ExitSub leaves the return value at its Boolean default.
    ''' </summary>
    Public Function CreateTable_MariaDB() As Boolean

        ' Declared as Object, so cultureInfo.CultureInfo is resolved late; every localized message
        ' text in this method is looked up with this culture.
        Dim cultureInfo As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Dim i As Short ' hilf counter
        ' strTemp grows into the whole CREATE TABLE statement. strTempIndex first holds each
        ' column's type and later each index clause.
        Dim strTemp As String = String.Empty
        Dim strTempIndex As String = String.Empty

        Dim rst As ADODB.Recordset

        Try

            With frmDBConverter
                ' A name typed into txtNewTableDestination takes precedence over the selected
                ' source table. Both pass through MariaDBName, so TableMariaDBName already carries
                ' backticks here.
                If Len(.txtNewTableDestination.Text) = 0 Then
                    TableMariaDBName = MariaDBName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, .cmbAccessTables.Text)
                Else
                    TableMariaDBName = MariaDBName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, .txtNewTableDestination.Text)
                End If

                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message41", cultureInfo.CultureInfo)

                .txtStatus.Text = .txtStatus.Text & glbSUBS.msg & TableMariaDBName & vbCrLf

                ' MariaDBName runs a second time on a name that already has backticks. It strips
                ' one backtick at each end before wrapping, and a quoted name matches no reserved
                ' word, so the result stays the same: "`Order_Items`" stays "`Order_Items`". The
                ' schema name is inserted as it is.
                strTemp = "Create Table " & glbSUBS.SchemaNameDestination & "." & MariaDBName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, TableMariaDBName) & " ("

                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message42", cultureInfo.CultureInfo)

                .txtStatus.Text = .txtStatus.Text & glbSUBS.msg & vbCrLf & "-----------------------" & vbCrLf

                ' Lets the form repaint the status text before the column loop starts.
                Application.DoEvents()

                ' Picks the index-definition array for the source database type. That array serves
                ' both the key check on LONGTEXT columns and the index clauses appended later. For
                ' "MariaDB" the current TypeMariaDBIndex is kept, and a type not listed here
                ' leaves it as it was.
                If .cmbSrcDBtype.Text = "MS Access" Then
                    TypeMariaDBIndex = TypeAccessIndex
                ElseIf .cmbSrcDBtype.Text = "MS SQL Server" Then
                    TypeMariaDBIndex = TypeSQLServerIndex
                ElseIf .cmbSrcDBtype.Text = "MariaDB" Then
                    TypeMariaDBIndex = TypeMariaDBIndex
                ElseIf .cmbSrcDBtype.Text = "MySQL" Then
                    TypeMariaDBIndex = TypeMySQLIndex
                ElseIf .cmbSrcDBtype.Text = "Oracle" Then
                    TypeMariaDBIndex = TypeOracleIndex
                ElseIf .cmbSrcDBtype.Text = "PostgreSQL" Then
                    TypeMariaDBIndex = TypePostgreSQLIndex
                ElseIf .cmbSrcDBtype.Text = "SQLite" Then
                    TypeMariaDBIndex = TypeSQLiteIndex
                End If

                ' Sourceverknüpfung Destination
                For i = 0 To (.lstAccessTable.Items.Count - 1)
                    ' lstAccessTable holds the column names in order, while TypeAccess and
                    ' TypeAccessLength are read one position higher. Column i of the list
                    ' therefore uses type code TypeAccess(i + 1), which MariaDBType turns into a
                    ' MariaDB column type.
                    strTempIndex = MariaDBType(CShort(TypeAccess(i + 1)), i + 1)

                    ' A LONGTEXT column named in an index definition is narrowed to CHAR(255),
                    ' because MariaDB rejects a TEXT column in a key without a prefix length. The
                    ' test is a plain substring match over every entry from 0 to the upper bound,
                    ' so a column "ID" also matches an entry naming only "ProductID". Each
                    ' matching entry raises its own message box.
                    If (strTempIndex = "LONGTEXT") Or (strTempIndex = "CLOB") Then
                        Dim u As Short = UBound(TypeMariaDBIndex)
                        Dim h As Short
                        For h = 0 To u
                            If InStr(TypeMariaDBIndex(h), CStr(.lstAccessTable.Items(i)), CompareMethod.Binary) > 0 Then
                                strTempIndex = "CHAR(255)"

                                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message29", cultureInfo.CultureInfo)
                                MsgBox(glbSUBS.msg, vbOKOnly + vbInformation, Nothing)
                            End If
                        Next h
                    End If

                    ' Appends the quoted column name and its type. With AllowSpaces off, a column
                    ' "Unit Price" becomes `Unit_Price`.
                    strTemp = strTemp & MariaDBName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, .lstAccessTable.Items(i)) & " " & strTempIndex

                    ' Code 900 is the auto-number code that MariaDBType maps to INT, so such a
                    ' column ends up as "INT NOT NULL AUTO_INCREMENT".
                    If TypeAccess(i + 1) = "900" Then
                        'AutoIncrement Feld
                        strTemp = strTemp & " NOT NULL " & "AUTO_INCREMENT"
                    End If

                    ' Only columns before the last get a trailing ", ", so the list ends without a
                    ' comma before the index clauses or the closing parenthesis.
                    If i <> .lstAccessTable.Items.Count - 1 Then
                        strTemp = strTemp & ", "
                    Else
                        strTemp = strTemp & ""
                    End If

                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message43", cultureInfo.CultureInfo)
                    ' The status line calls MariaDBType again, so it shows the mapped type. That
                    ' text reads LONGTEXT even where the column was narrowed to CHAR(255) above.
                    .txtStatus.Text = .txtStatus.Text & glbSUBS.msg & .lstAccessTable.Items(i) & "/" & MariaDBType(CInt(TypeAccess(i + 1)), i + 1) & vbCrLf
                Next i

                ' Index für Primary bzw. Unique
                If .chkCreateIndexMySQL.Checked Then
                    ' Index clauses come only from entries 1 and up; entry 0 takes part in the
                    ' LONGTEXT check but is never appended. The clause is skipped when the array
                    ' has a single slot or entry 1 is Nothing.
                    If UBound(TypeMariaDBIndex) > 0 AndAlso Not IsNothing(TypeMariaDBIndex(1)) Then
                        Dim u As Short = UBound(TypeMariaDBIndex)
                        For i = 1 To u
                            strTempIndex = TypeMariaDBIndex(i)
                            ' Reshapes each entry into an inline table constraint: "),(" becomes
                            ' "," while "ADD " and ";" are dropped, so "ADD UNIQUE (`a`),(`b`);"
                            ' turns into "UNIQUE (`a`,`b`)". The ", " added in front relies on the
                            ' column list having no trailing comma.
                            strTempIndex = Replace(strTempIndex, "),(", ",")
                            strTempIndex = Replace(strTempIndex, "ADD ", "")
                            strTempIndex = Replace(strTempIndex, ";", "")
                            strTemp = strTemp & ", "
                            strTemp = strTemp & strTempIndex
                        Next i
                    End If
                End If

                ' rdoDBtyp_0 leaves the engine to the server default, rdoDBtyp_1 forces MyISAM,
                ' and any other choice gets InnoDB.
                If .rdoDBtyp_0.Checked Then
                    strTemp = strTemp & ")"
                ElseIf .rdoDBtyp_1.Checked Then
                    strTemp = strTemp & ")" & " ENGINE=MyISAM"
                Else
                    strTemp = strTemp & ")" & " ENGINE=InnoDB"
                End If

                strTemp = strTemp & ";"

                ' This inner handler only logs a failed CREATE, for example for a table that
                ' already exists. The method then goes on as if the statement had succeeded.
                Try
                    ' In simulation mode the statement goes to the debug log with the Message32
                    ' text instead of being sent over cnn2, the connection that also receives the
                    ' inserts.
                    If SimulateConversion = False Then
                        StoreDebugInfo("SUB:  CreateTable_MariaDB - SQL: ", strTemp)
                        ' rst only receives the result of Execute; a CREATE TABLE returns no rows,
                        ' and rst is not read afterwards.
                        rst = cnn2.Execute(strTemp)
                    Else
                        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureInfo.CultureInfo)
                        StoreDebugInfo("SUB:  CreateTable_MariaDB - Message   : ", glbSUBS.msg & strTemp)
                    End If

                    'Check if user wants to cancel the process
                    If StopProcessing = True Then
                        ' Leaves through the label at the end, skipping the registration below and
                        ' the assignment of the return value.
                        GoTo ExitSub
                    End If

                Catch ex As Exception

                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message31", cultureInfo.CultureInfo)
                    Dim msgLog As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message33", cultureInfo.CultureInfo)
                    StoreDebugInfo("SUB:  CreateTable_MariaDB - Message   : ", glbSUBS.msg, msgLog)
                    StoreDebugInfo("SUB:  CreateTable_MariaDB - Message   : ", ex.Message)

                    If ShowErrorMsgboxes Then
                        MsgBox(glbSUBS.msg & vbCrLf & msgLog & vbCrLf & ex.Message, vbCritical, Nothing)
                    End If

                End Try

                If SimulateConversion = False Then
                    ' Outside simulation the name is kept without backticks, added to
                    ' cmbMySQLTables only if missing, and selected there. The copy step passes
                    ' cmbMySQLTables.Text to InitMappingVariables and can take it as its
                    ' destination name.
                    TableMariaDBName = Replace(TableMariaDBName, "`", "")
                    If .cmbMySQLTables.Items.Contains(TableMariaDBName) = False Then .cmbMySQLTables.Items.Add(TableMariaDBName)
                    .cmbMySQLTables.Text = TableMariaDBName

                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message38", cultureInfo.CultureInfo)
                    .txtStatus.Text = .txtStatus.Text & glbSUBS.msg & TableMariaDBName & vbCrLf
                End If

            End With

            CreateTable_MariaDB = True ' kein Fehler

            Application.DoEvents()

            Exit Function

        Catch ex As Exception

            ' Any error outside the inner handler lands here, for example while reading form
            ' controls or the index arrays. The handler reports the table name, returns False and
            ' clears SimulateConversionSuccess.
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message28", cultureInfo.CultureInfo)
            frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & TableMariaDBName & "." & vbCrLf

            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message26", cultureInfo.CultureInfo)
            StoreDebugInfo("Function:  CreateTable_MariaDB - Message   : ", glbSUBS.msg)
            StoreDebugInfo("Function:  CreateTable_MariaDB - Message   : ", ex.Message)

            If ShowErrorMsgboxes Then
                MsgBox(glbSUBS.msg & ex.Message, vbCritical, Nothing)
            End If

            CreateTable_MariaDB = False ' Fehler
            SimulateConversionSuccess = False
        End Try
' Target of the cancel jump. The function returns with its result never assigned, which is False
' for a Boolean.
ExitSub:

    End Function

    ''' <summary>
    ''' Copies every record of the selected source table into TableMariaDBName. It runs the source
    ''' query over cnn, builds one INSERT per record from the field values and the column mapping,
    ''' and sends it over cnn2 or only logs it in simulation mode. When optDataDelete is checked and
    ''' the reader reached its end, it then deletes the source rows. Errors are logged, shown if
    ''' ShowErrorMsgboxes is set, and clear SimulateConversionSuccess. A cancel through
    ''' StopProcessing returns at the next check without a message.
    ''' </summary>
    Public Sub CopyTableData_MariaDB()

        Dim cultureInfo As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Dim sdtsrc As String
        Dim sqlDelete As String
        Dim rst As ADODB.Recordset
        Dim rst3 As ADODB.Recordset
        Dim i As Integer,
            lngCounter As Integer
        Dim strADO1 As String = ""

        Dim fld As ADODB.Field
        ' Late-bound switch for the mapping walk. It stays True while entries of the destination
        ' mapping list are still unused and turns False when the last entry is taken.
        Dim bolInsertMultiple As Object = False

        Dim strSQL1 As String
        Dim strSQL2 As String
        Dim strSQL3 As String
        Dim strDestDBVar As String = String.Empty
        Dim strSrcDBVar As String = String.Empty

        ' Format strings for the type-code groups 7/121 (also used for 124), 122/135, 123 and 125,
        ' applied when date values are rewritten.
        Dim dtFmt_7_121 As String = String.Empty
        Dim dtFmt_122_135 As String = String.Empty
        Dim dtFmt_123 As String = String.Empty
        Dim dtFmt_125 As String = String.Empty
        Dim sourceCulture As String = String.Empty
        Dim sourceDTfmt As String = String.Empty
        Dim targetCulture As String = String.Empty
        Dim targetDTfmt As String = String.Empty

        Try

            strSrcDBVar = frmDBConverter.cmbSrcDBtype.Text
            strDestDBVar = frmDBConverter.cmbDestDBtype.Text


            ' Only the first matching test applies, so at most one of the two names is rewritten.
            ' The other keeps the combo text, and both become part of the "DateTimeFormat_" keys
            ' below.
            If frmDBConverter.cmbSrcDBtype.Text = "MS Access" Then
                strSrcDBVar = "Access"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS Access" Then
                strDestDBVar = "Access"
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "MS SQL Server" Then
                strSrcDBVar = "SQLServer"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS SQL Server" Then
                strDestDBVar = "SQLServer"
            End If


            ' The date-time formats and the source and target culture settings used for every
            ' record are the ones returned through this call.
            DetermineDateTimeFormat("DateTimeFormat_" & strSrcDBVar, "DateTimeFormat_" & strDestDBVar, dtFmt_7_121, dtFmt_122_135, dtFmt_123, dtFmt_125, sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)

            ' "Copying Table data ..."
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message53", cultureInfo.CultureInfo)
            Dim tmpMsg1 As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message54", cultureInfo.CultureInfo)
            Dim tmpMsg2 As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message55", cultureInfo.CultureInfo)

            frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & frmDBConverter.cmbAccessTables.Text & " (" & frmDBConverter.cmbSrcDBtype.Text & ") " &
                tmpMsg1 & TableMariaDBName & " (" & frmDBConverter.cmbDestDBtype.Text & ") " & tmpMsg2 & vbCrLf & "------------------------" & vbCrLf

            Dim strAllStandardMapping As String = String.Empty
            Dim bFound As Boolean = False
            Dim bMultipleMapping As Boolean = False
            Dim bMultiple As Short = 0
            ' Both arrays have MaxNoOfAttr + 1 slots. strMapping is scanned from index 1 up to its
            ' first empty entry.
            Dim strMapping(MaxNoOfAttr) As String
            Dim strMapping2(MaxNoOfAttr) As String
            Dim strMapString As String = String.Empty
            Dim strMapString2 As String = String.Empty
            Dim strMapString_Tmp As String = String.Empty
            Dim strMappingArg2 As String = String.Empty
            Dim strMapString3 As String = String.Empty

            ' InitMappingVariables receives the source and destination table names. Afterwards
            ' strMapString serves as the column list of the source query, and strMapString2, when
            ' not empty, as the comma-separated destination column names.
            InitMappingVariables(strMapping, strMapping2, strMapString, strMapString2, frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text, bFound)

            ' retrieve Data from Source Table
            sdtsrc = retrieveDataFromSourceTable(strMapString, glbSUBS.SchemaNameSource, frmDBConverter.cmbSrcDBtype.Text, frmDBConverter.cmbAccessTables.Text)

            StoreDebugInfo("SUB:  CopyTableData_MariaDB - SQL: ", sdtsrc)

            ' The source query runs over cnn in simulation mode as well; only statements that
            ' write are held back.
            rst = cnn.Execute(sdtsrc)

            'Check if user wants to cancel the process
            If StopProcessing = True Then Exit Sub

            If SimulateConversion = True Then
                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureInfo.CultureInfo)
                StoreDebugInfo("SUB:  CopyTableData_MariaDB - Message   : ", glbSUBS.msg & sdtsrc)
            End If

            ' An empty result skips the copy loop. The delete step further down can still run,
            ' because rst.EOF is already True.
            If Not rst.EOF Then

                ' count records copied
                lngCounter = 1

                With rst
                    Do
                        ' "copying record"
                        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message52", cultureInfo.CultureInfo)
                        ' Each record logs its number before its statement is built, so the status
                        ' box grows by several lines per record.
                        frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & lngCounter & vbCrLf & "------------" & vbCrLf

                        ' Recomputed for every record. With no destination mapping list the target
                        ' is txtNewTableDestination, or the source table name when that box is
                        ' empty; otherwise it is the table chosen in cmbMySQLTables.
                        TableMariaDBName = MariaDBName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, If(strMapString2 = "", If(frmDBConverter.txtNewTableDestination.Text = "", frmDBConverter.cmbAccessTables.Text, frmDBConverter.txtNewTableDestination.Text), frmDBConverter.cmbMySQLTables.Text))

                        ' insert record
                        i = 0
                        ' strSQL1, strSQL2 and strSQL3 hold the INSERT head, the column list and
                        ' the value list. They are joined once all fields of the record are done.
                        strSQL1 = "Insert into " & glbSUBS.SchemaNameDestination & "." & TableMariaDBName    ' wechseln
                        strSQL2 = " ("
                        strSQL3 = " values ("

                        ' Source and destination lists that differ, with the destination list
                        ' non-empty, switch on the mapping walk. strMapString_Tmp starts as a copy
                        ' of the destination list, and its used entries are overwritten with "XXX"
                        ' one by one.
                        If strMapString <> strMapString2 And strMapString2 <> "" Then
                            ' MultipleMapping found
                            bolInsertMultiple = True
                            bFound = True
                            strMapString_Tmp = strMapString2
                        End If

                        ' In mapping mode the inner For Each stops after a single field. This Do
                        ' therefore repeats the pass once per destination entry, until the walk
                        ' has used the last entry and cleared bolInsertMultiple.
                        Do
                            ' create SQL Insert string
                            For Each fld In .Fields

                                ' evaluate Mapping string
                                If bolInsertMultiple Then
                                    strMappingArg2 = strMapString_Tmp
                                    strMapString3 = strMapString_Tmp

                                    ' The walk finds the first entry of strMapString_Tmp that is
                                    ' not yet "XXX". i ends as that entry's 0-based position,
                                    ' which is also the index of the source field read next, and
                                    ' strMappingArg2 ends as its name. For "a,b,c" the first pass
                                    ' gives i = 0 and "a", the second skips "XXX" and gives i = 1
                                    ' and "b", and the third takes "c" with i = 2.
                                    i = -1

                                    ' The comparison with strMapString2 forces at least one step
                                    ' on the first pass, when nothing has been replaced yet and
                                    ' strMappingArg2 still holds the whole list.
                                    Do Until (InStr(strMappingArg2, "XXX", CompareMethod.Binary) = 0 And strMapString3 <> strMapString2)

                                        If InStr(strMapString3, ",", CompareMethod.Binary) > 0 Then
                                            strMappingArg2 = Left(strMapString3, InStr(strMapString3, ",", CompareMethod.Binary) - 1)
                                            strMapString3 = Mid(strMapString3, InStr(strMapString3, ",", CompareMethod.Binary) + 1)
                                        Else
                                            ' The last entry has no comma after it, so it is taken
                                            ' whole. Clearing bolInsertMultiple makes the current
                                            ' pass the final one of the Do.
                                            strMappingArg2 = strMapString3
                                            strMapString3 = String.Empty
                                            bolInsertMultiple = False
                                        End If

                                        i = i + 1
                                        strMapString_Tmp = Replace(strMapString_Tmp, strMappingArg2, "XXX")
                                    Loop

                                End If

                                ' Values are read by position i rather than through fld. In
                                ' mapping mode the walk therefore decides which source field lands
                                ' in which destination column; otherwise i simply follows the
                                ' field order.
                                Try
                                    ' skip missing fields from table input
                                    If IsDBNull(.Fields(i).Value) Then

                                        ' A DBNull field still advances i, so on both branches i
                                        ' ends one past the field being handled.
                                        strADO1 = ""       ' set empty string if field is DBNull
                                        i = i + 1
                                    Else

                                        ' Long binary values are not copied; the literal 0 is
                                        ' stored in their place.
                                        If .Fields(i).Type = ADODB.DataTypeEnum.adLongVarBinary Then
                                            strADO1 = 0
                                        Else
                                            Dim ADODBFieldValue As Object = .Fields(i).Value

                                            ' The text is prepared as the body of a single-quoted
                                            ' SQL literal. Quotes are doubled, so "O'Neil" becomes
                                            ' "O''Neil"; Chr(18) turns into a space; null
                                            ' characters are removed. For non-string values a
                                            ' comma becomes a dot, so a decimal rendered as "3,5"
                                            ' by the current culture is sent as "3.5".
                                            strADO1 = NonNull(ADODBFieldValue)

                                            If strADO1 <> "" Then
                                                strADO1 = Replace(strADO1, "'", "''")
                                                strADO1 = Replace(strADO1, Chr(18), " ")
                                                strADO1 = Replace(strADO1, vbNullChar, "")
                                                If Not TypeOf ADODBFieldValue Is String Then strADO1 = Replace(strADO1, ",", ".")
                                            End If
                                        End If

                                        ' MariaDB treats a backslash inside a quoted string as an
                                        ' escape by default. Doubling it stores the backslash as
                                        ' it is.
                                        If InStr(strADO1, "\", CompareMethod.Binary) > 0 Then
                                            strADO1 = Replace(strADO1, "\", "\\")
                                        End If

                                        ' From here on i is 1-based: TypeAccess(i) is the current
                                        ' column's type code and .Fields(i - 1) the current field.
                                        i = i + 1
                                        ' The column keeps its own type: a value taken as a date below is converted as one.
                                        Dim TypeOfColumn As String = TypeAccess(i)

                                        ' if field type is a date or time, check for valid date
                                        If glbSUBS.ChangeTimestamp2TextColumnFormat = True And TypeAccess(i) <> 121 And TypeAccess(i) <> 122 And TypeAccess(i) <> 123 And TypeAccess(i) <> 124 And TypeAccess(i) <> 7 And TypeAccess(i) <> 135 Then

                                            ' The check runs only for columns whose code is not 7,
                                            ' 121 to 124 or 135. A value that DateTime.TryParse
                                            ' accepts under the current culture is then converted
                                            ' with the code-122 timestamp format, and
                                            ' TypeAccess(i) is restored from TypeOfColumn once the
                                            ' value is done.
                                            Dim parsedDate As Date
                                            If DateTime.TryParse(strADO1, parsedDate) = True Then
                                                TypeAccess(i) = 122
                                                StoreDebugInfo("SUB:  CopyTableData_MariaDB - Valid date: ", strADO1)
                                            Else
                                                StoreDebugInfo("SUB:  CopyTableData_MariaDB - Invalid date: ", strADO1)
                                            End If
                                        End If

                                        ' The type code goes in as a Double together with the
                                        ' source and target cultures and formats. The returned
                                        ' text replaces the value for all later steps.
                                        strADO1 = ConvDateFromSource2Targetformat(strADO1, CDbl(TypeAccess(i)), sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)

                                        ' The rewriting below runs only on a non-empty value
                                        ' without a space, so a value containing a space keeps
                                        ' what the conversion returned. Each branch turns "/" into
                                        ' "." before CDate reads the text and passes it through
                                        ' DateRemoveGarbage. It then writes the value with the
                                        ' format string of its code, and code 124 shares the 7/121
                                        ' format.
                                        If Len(strADO1) > 0 And InStr(strADO1, " ", CompareMethod.Binary) = 0 Then

                                            If TypeAccess(i) = 7 Or TypeAccess(i) = 121 Then
                                                ' adDate
                                                strADO1 = Replace(strADO1, "/", ".")
                                                strADO1 = DateRemoveGarbage(strADO1)
                                                ' CDate parses with the current culture. A value it
                                                ' cannot read throws, and through the rethrow below
                                                ' that ends the copy of this table.
                                                strADO1 = Format(CDate(strADO1), dtFmt_7_121)
                                            ElseIf TypeAccess(i) = 122 Or TypeAccess(i) = 135 Then
                                                ' adDBTimeStamp
                                                strADO1 = Replace(strADO1, "/", ".")
                                                strADO1 = DateRemoveGarbage(strADO1)
                                                strADO1 = Format(CDate(strADO1), dtFmt_122_135)
                                            ElseIf TypeAccess(i) = 123 Then
                                                strADO1 = Replace(strADO1, "/", ".")
                                                strADO1 = DateRemoveGarbage(strADO1)
                                                strADO1 = Format(CDate(strADO1), dtFmt_123)
                                            ElseIf TypeAccess(i) = 124 Then
                                                strADO1 = Replace(strADO1, "/", ".")
                                                strADO1 = DateRemoveGarbage(strADO1)
                                                strADO1 = Format(CDate(strADO1), dtFmt_7_121)
                                            ElseIf TypeAccess(i) = 125 Then
                                                strADO1 = Replace(strADO1, "/", ".")
                                                strADO1 = DateRemoveGarbage(strADO1)
                                                strADO1 = Format(CDate(strADO1), dtFmt_125)
                                            End If

                                        End If
                                        ' Puts the column's own code back, so the next record
                                        ' starts from the original type.
                                        TypeAccess(i) = TypeOfColumn

                                    End If

                                    ' Compares the mapping name with the localized Expression7
                                    ' text. When cmbMappingName shows that text, the mapping scan
                                    ' is skipped and bFound keeps its earlier value.
                                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression7", cultureInfo.CultureInfo)
                                    If frmDBConverter.cmbMappingName.Text <> glbSUBS.msg Then

                                        ' Looks for the first mapping entry containing the field
                                        ' name as a substring. A miss on an entry sets bFound to
                                        ' False, a hit sets it to True and stops the scan, and an
                                        ' empty entry ends the scan with bFound unchanged. An
                                        ' entry with commas lists several source fields that feed
                                        ' one destination column.
                                        For bFnd As Short = 1 To UBound(strMapping)
                                            If strMapping(bFnd) = String.Empty Then Exit For

                                            ' .Fields(i - 1) is the field just read, because i was
                                            ' already advanced past it.
                                            If InStr(strMapping(bFnd), .Fields(i - 1).Name, CompareMethod.Binary) > 0 Then

                                                bFound = True

                                                If InStr(strMapping(bFnd), ",", CompareMethod.Binary) > 0 Then

                                                    Dim strMappingArg1 As String = strMapping(bFnd)

                                                    ' On the first field of such an entry, bMultiple
                                                    ' becomes the number of listed fields. For "a,b,c"
                                                    ' the loop counts 1 and 2 while cutting up to each
                                                    ' comma, then adds one for the last part, giving 3.
                                                    ' Each later field of the same entry lowers the
                                                    ' count by one.
                                                    If bMultiple = 0 Then

                                                        Do While (InStr(strMappingArg1, ",", CompareMethod.Binary) <> 0)
                                                            strMappingArg1 = Mid(strMappingArg1, InStr(strMappingArg1, ",", CompareMethod.Binary) + 1)
                                                            bMultiple += 1
                                                            If InStr(strMappingArg1, ",", CompareMethod.Binary) = 0 Then
                                                                bMultiple += 1
                                                            End If
                                                        Loop
                                                    Else
                                                        bMultiple -= 1
                                                    End If

                                                    bMultipleMapping = True
                                                Else
                                                    bMultipleMapping = False
                                                End If

                                                Exit For
                                            Else
                                                bFound = False
                                            End If
                                        Next bFnd
                                    End If

                                    ' only add fields and values which are standard specified
                                    If bFound = True Then

                                        ' An ordinary field, or the first field of a combined
                                        ' entry (bMultiple above 1), adds a column name and opens
                                        ' its value. With a two-field entry, the second field
                                        ' arrives with bMultiple lowered to 1 and goes to the
                                        ' ElseIf. There it only appends a space and its text
                                        ' inside the literal the first field opened, so "x" and
                                        ' "y" become 'x y'.
                                        If bMultipleMapping = False Or (bMultiple > 1 And bMultipleMapping = True) Then
                                            ' not a multiple column insert

                                            If strMappingArg2 <> "" Then
                                                ' strMappingArg2 is set only by the mapping walk, so
                                                ' outside mapping mode the source field name is used
                                                ' as the column name.
                                                strSQL2 = strSQL2 & MariaDBName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, strMappingArg2)
                                            Else
                                                strSQL2 = strSQL2 & MariaDBName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, .Fields(i - 1).Name)
                                            End If

                                            ' Booleans go in unquoted. Date and timestamp values,
                                            ' and DBNull values outside a combined entry, open a
                                            ' quoted literal, or write NULL when the text is
                                            ' empty; And binds tighter than Or, which limits the
                                            ' combined-entry test to the DBNull case. An empty
                                            ' integer is written as '0. Anything else opens a
                                            ' quoted literal, whose closing quote is added in the
                                            ' next-field step.
                                            If .Fields(i - 1).Type = ADODB.DataTypeEnum.adBoolean And Not IsDBNull(.Fields(i - 1).Value) Then
                                                strSQL3 = strSQL3 & strADO1.Trim
                                            ElseIf .Fields(i - 1).Type = ADODB.DataTypeEnum.adDate Or .Fields(i - 1).Type = ADODB.DataTypeEnum.adDBTimeStamp Or IsDBNull(.Fields(i - 1).Value) And Not bMultipleMapping Then
                                                If strADO1.Trim.Length > 0 Then
                                                    strSQL3 = strSQL3 & "'" & strADO1.Trim
                                                Else
                                                    strSQL3 = strSQL3 & "NULL"
                                                End If
                                            ElseIf .Fields(i - 1).Type = ADODB.DataTypeEnum.adInteger Then
                                                If strADO1.Trim.Length = 0 Then
                                                    strSQL3 = strSQL3 & "'" & "0"
                                                Else
                                                    strSQL3 = strSQL3 & "'" & strADO1.Trim
                                                End If
                                            Else
                                                strSQL3 = strSQL3 & "'" & strADO1.Trim
                                            End If

                                        ElseIf bMultiple > 0 And bMultipleMapping = True Then
                                            ' Multiple Column Insert

                                            If .Fields(i - 1).Type = ADODB.DataTypeEnum.adBoolean Then
                                                strSQL3 = strSQL3 & strADO1.Trim
                                            ElseIf .Fields(i - 1).Type = ADODB.DataTypeEnum.adDate Or .Fields(i - 1).Type = ADODB.DataTypeEnum.adDBTimeStamp Then
                                                If strADO1.Trim.Length > 0 Then
                                                    strSQL3 = strSQL3 & " " & strADO1.Trim
                                                Else
                                                    strSQL3 = strSQL3 & "NULL"
                                                End If
                                            ElseIf .Fields(i - 1).Type = ADODB.DataTypeEnum.adInteger Then
                                                If strADO1.Trim.Length = 0 Then
                                                    strSQL3 = strSQL3 & " " & "0"
                                                Else
                                                    strSQL3 = strSQL3 & " " & strADO1.Trim
                                                End If
                                            Else
                                                strSQL3 = strSQL3 & " " & strADO1.Trim
                                            End If

                                        End If

                                        ' next field
                                        If bMultiple = 0 Or (bMultiple <= 1 And bMultipleMapping = True) Then
                                            ' A column counts as finished when no combined entry
                                            ' is pending or its last field has been added.
                                            ' bMultiple is cleared so the next field starts a
                                            ' fresh count.
                                            bMultiple = 0           ' reset Multiple Column Flag
                                            ' i equals Fields.Count only for the last source
                                            ' field, which closes both lists with ")"; every other
                                            ' field ends with ",". MariaDBName always ends a name
                                            ' with a backtick, so dropping it and adding "`," or
                                            ' "`)" leaves the name quoted exactly once.
                                            If i = .Fields.Count Then
                                                ' Insert Colums Statement
                                                If Right(strSQL2, 1) = "`" Then strSQL2 = Mid(strSQL2, 1, strSQL2.Length - 1)
                                                strSQL2 = strSQL2 & "`)"

                                                ' Insert Values Statement
                                                If .Fields(i - 1).Type = ADODB.DataTypeEnum.adBoolean And Not IsDBNull(.Fields(i - 1).Value) Then
                                                    ' The closing mirrors the opening: a quote is added
                                                    ' only where the value step opened one, so a NULL or
                                                    ' a bare boolean is followed by ")" or "," alone.
                                                    strSQL3 = strSQL3 & ")"
                                                ElseIf .Fields(i - 1).Type = ADODB.DataTypeEnum.adDate Or .Fields(i - 1).Type = ADODB.DataTypeEnum.adDBTimeStamp Or IsDBNull(.Fields(i - 1).Value) And Not bMultipleMapping Then
                                                    If strADO1.Trim.Length > 0 Then
                                                        strSQL3 = strSQL3 & "')"
                                                    Else
                                                        strSQL3 = strSQL3 & ")"
                                                    End If
                                                Else
                                                    strSQL3 = strSQL3 & "')"
                                                End If
                                            Else
                                                ' Insert Colums Statement
                                                If Right(strSQL2, 1) = "`" Then strSQL2 = Mid(strSQL2, 1, strSQL2.Length - 1)
                                                strSQL2 = strSQL2 & "`,"

                                                ' Insert Values Statement
                                                If .Fields(i - 1).Type = ADODB.DataTypeEnum.adBoolean And Not IsDBNull(.Fields(i - 1).Value) Then
                                                    ' SQLaddString appends like "&", and stops in a
                                                    ' debugger only when the fragment is empty.
                                                    strSQL3 = SQLaddString(strSQL3, ",")
                                                ElseIf .Fields(i - 1).Type = ADODB.DataTypeEnum.adDate Or .Fields(i - 1).Type = ADODB.DataTypeEnum.adDBTimeStamp Or IsDBNull(.Fields(i - 1).Value) And Not bMultipleMapping Then
                                                    If strADO1.Trim.Length > 0 Then
                                                        strSQL3 = SQLaddString(strSQL3, "',")
                                                    Else
                                                        strSQL3 = strSQL3 & ","
                                                    End If
                                                Else
                                                    strSQL3 = SQLaddString(strSQL3, "',")
                                                End If
                                            End If

                                        End If

                                    End If

                                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message47", cultureInfo.CultureInfo)
                                    frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & "   " & i & glbSUBS.msg & vbCrLf

                                    ' In mapping mode only one field is handled per pass of the
                                    ' For Each. The surrounding Do then starts the next pass with
                                    ' the next destination entry.
                                    If strMapString <> strMapString2 And strMapString2 <> "" Then Exit For

                                Catch ex As Exception
                                    ' Rethrowing hands any field error to the outer handler, which
                                    ' abandons the remaining records of this table.
                                    Throw
                                End Try

                            Next

                        Loop Until bolInsertMultiple = False

                        ' Insert Record Command
                        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message48", cultureInfo.CultureInfo)
                        frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & "SQL-String OK!" & vbCrLf & glbSUBS.msg & vbCrLf

                        ' A last field left out of the mapping leaves both lists open after a comma.
                        If Right(strSQL2, 1) = "," Then strSQL2 = Left(strSQL2, strSQL2.Length - 1) & ")"
                        If Right(strSQL3, 1) = "," Then strSQL3 = Left(strSQL3, strSQL3.Length - 1) & ")"
                        ' Joins head, column list and value list and ends the statement with ";".
                        strSQL1 = strSQL1 & strSQL2 & strSQL3 & ";"

                        Debug.WriteLine(strSQL1)

                        ' As with the CREATE, nothing is written in simulation mode; the INSERT
                        ' only goes to the debug log.
                        If SimulateConversion = False Then
                            StoreDebugInfo("SUB:  CopyTableData_MariaDB - SQL: ", strSQL1)
                            rst3 = cnn2.Execute(strSQL1)
                        Else
                            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureInfo.CultureInfo)
                            StoreDebugInfo("SUB:  CopyTableData_MariaDB - Message   : ", glbSUBS.msg & strSQL1)
                        End If

                        'Check if user wants to cancel the process
                        If StopProcessing = True Then Exit Sub

                        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message49", cultureInfo.CultureInfo)
                        frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & vbCrLf

                        ' Advances the reader before the next round. The Do ends once the reader
                        ' reaches EOF.
                        .MoveNext()     ' get next Record
                        lngCounter = lngCounter + 1

                        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message50", cultureInfo.CultureInfo)
                        ' Status bar panel 2 shows the running record counter.
                        frmDBConverter.StatusBar1.Panels(2).Text = lngCounter & " " & glbSUBS.msg

                        Application.DoEvents()

                        ' With LicCheck False only the first record is copied: lngCounter reaches
                        ' 2 after it and the loop exits. That leaves rst short of EOF, so the
                        ' delete step below is skipped unless the table held a single record.
                        If LicCheck = False And lngCounter = 2 Then Exit Do
                    Loop Until .EOF
                End With

                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message51", cultureInfo.CultureInfo)
                frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & vbCrLf & vbCrLf & "Total : " & (lngCounter - 1) & " record copied." & vbCrLf

            End If

            ' Source rows are deleted only when the reader reached its end, which also holds for a
            ' table that returned no rows.
            If frmDBConverter.optDataDelete.Checked = True And rst.EOF Then

                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message39", cultureInfo.CultureInfo)
                frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & vbCrLf & "-------------" & vbCrLf

                ' The delete statement comes from the source query built with "*", with "Select *
                ' from" replaced by "Delete from", so it names the same table. It runs over cnn on
                ' the source side, not over cnn2 like the inserts.
                sqlDelete = Replace(retrieveDataFromSourceTable("*", glbSUBS.SchemaNameSource, frmDBConverter.cmbSrcDBtype.Text, frmDBConverter.cmbAccessTables.Text), "Select * from", "Delete from")
                If SimulateConversion = False Then
                    StoreDebugInfo("SUB:  CopyTableData_MariaDB - SQL: ", sqlDelete)
                    rst = cnn.Execute(sqlDelete)
                Else
                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureInfo.CultureInfo)
                    StoreDebugInfo("SUB:  CopyTableData_MariaDB - Message   : ", glbSUBS.msg & sqlDelete)
                End If

                'Check if user wants to cancel the process
                If StopProcessing = True Then Exit Sub

                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message40", cultureInfo.CultureInfo)
                frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & vbCrLf & "-------------" & vbCrLf

            End If

            Exit Sub

        Catch ex As Exception
            ' A failed INSERT lands here as well, so records after it are not copied.
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cultureInfo.CultureInfo)
            StoreDebugInfo("SUB:  CopyTableData_MariaDB - Message   : ", glbSUBS.msg)
            StoreDebugInfo("SUB:  CopyTableData_MariaDB - Message   : ", ex.Message)

            If ShowErrorMsgboxes Then
                MsgBox(glbSUBS.msg & ex.Message, vbCritical, Nothing)
            End If

            SimulateConversionSuccess = False
        End Try

    End Sub

    ''' <summary>
    ''' Returns SqlString with SqlFragm appended. When the result equals the input, which happens
    ''' only for an empty fragment, it first pumps pending window messages and calls Debugger.Break.
    ''' </summary>
    Private Function SQLaddString(ByVal SqlString As String, ByVal SqlFragm As String) As String
        Dim TempStr As String

        TempStr = SqlString

        SqlString = SqlString & SqlFragm

        If TempStr = SqlString Then
            System.Windows.Forms.Application.DoEvents()
            System.Diagnostics.Debugger.Break()
        End If

        Return SqlString
    End Function

    ''' <summary>
    ''' Maps a TypeAccess code to a MariaDB column type. Text codes 202 and 200 take their length
    ''' from TypeAccessLength at the same 1-based position, so 202 with length 50 gives VARCHAR(50).
    ''' Any code not listed falls to LONGTEXT, which CreateTable_MariaDB narrows to CHAR(255) for
    ''' indexed columns.
    ''' </summary>
    Private Function MariaDBType(ByRef iTypeAccess As Short, TypeAccessIndex As Short) As String
        Select Case iTypeAccess
            Case 900                  ' Autofield
                MariaDBType = "INT"
            Case 17                   ' Unsigned Tiny Integer
                MariaDBType = "CHAR(255)"
            Case 2                    ' Small Integer
                MariaDBType = "SMALLINT"
            Case 3                    ' Normal Integer
                MariaDBType = "INT"
            Case 4                    ' Single
                MariaDBType = "FLOAT"
            Case 5                    ' Double
                MariaDBType = "DOUBLE"
            Case 72                   ' GUID, as its text {...}
                MariaDBType = "CHAR(38)"
            Case 131                  ' Numeric
                MariaDBType = "DOUBLE"
            Case 202                  ' Text2
                MariaDBType = "VARCHAR" & "(" & TypeAccessLength(TypeAccessIndex) & ")"
            Case 203                  ' Memo
                MariaDBType = "LONGTEXT"
            Case 7                    ' Datum
                MariaDBType = "DATETIME"
            Case 6                    ' Currency
                ' Currency values are stored as text. The copy step has already turned a comma
                ' decimal separator into a dot for such non-string values.
                MariaDBType = "VARCHAR(255)"
            Case 11                   ' Yes/No
                MariaDBType = "TINYINT"

                ' ############ DAO ################
            Case 200                  ' Text
                MariaDBType = "VARCHAR" & "(" & TypeAccessLength(TypeAccessIndex) & ")"
            Case 205                  ' Long Binary
                MariaDBType = "LONGTEXT"

            ' Codes 121 to 125 pair with the date formats in the copy methods: 121 gives DATE, 122
            ' and 124 give DATETIME, and 123 and 125 give CHAR(50), so values with those two codes
            ' are stored as formatted text.
            Case 121
                MariaDBType = "DATE"
            Case 122
                MariaDBType = "DATETIME"
            Case 123
                MariaDBType = "CHAR(50)"
            Case 124
                MariaDBType = "DATETIME"
            Case 125
                MariaDBType = "CHAR(50)"
            Case 135
                MariaDBType = "DATETIME"
            Case Else
                MariaDBType = "LONGTEXT"
        End Select
    End Function

    ''' <summary>
    ''' Returns "NOT NULL" when TypeAccessNullable holds True at NumOfEl and "default NULL"
    ''' otherwise, after showing the chosen text in a message box.
    ''' </summary>
    Private Function FindNullable(ByRef NumOfEl As Short) As String
        Dim NullType As Object

        If TypeAccessNullable(NumOfEl) Then
            NullType = "NOT NULL"
        Else
            NullType = "default NULL"
        End If

        MsgBox(NullType, vbOKOnly + vbInformation, Nothing)
        FindNullable = NullType
    End Function

    ''' <summary>
    ''' Turns a name into a quoted MariaDB identifier. Spaces become "_" unless AllowSpaces is set,
    ''' and "-", "(", ")", ":" and ";" become "_" unless AllowSpecialChars is set. A listed reserved
    ''' word gets "_c" appended, and one backtick at each end is removed before the result is
    ''' wrapped in backticks. With both flags off, "Qty (kg)" becomes "`Qty__kg_`" and "Date"
    ''' becomes "`Date_c`".
    ''' </summary>
    Private Function MariaDBName(ByVal AllowSpecialChars As Boolean, ByVal AllowSpaces As Boolean, ByVal tmp As Object) As Object

        If AllowSpaces = False Then
            tmp = Replace(tmp, " ", "_")
        End If

        If AllowSpecialChars = False Then
            tmp = Replace(tmp, "-", "_")
            tmp = Replace(tmp, "(", "_")
            tmp = Replace(tmp, ")", "_")
            tmp = Replace(tmp, ":", "_")
            tmp = Replace(tmp, ";", "_")
        End If

        ' The reserved check sees the name after the replacements but before its backticks are
        ' removed, so an already quoted name never gets the suffix a second time. "not null" can
        ' only match while spaces are allowed.
        If ReservedWords(tmp) = False Then
            tmp = tmp & "_c"
        End If

        ' Removing one backtick at each end lets a name produced by this function be passed in
        ' again without doubling the quotes.
        If Left(tmp, 1) = "`" Then tmp = Mid(tmp, 2)

        If Right(tmp, 1) = "`" Then tmp = Mid(tmp, 1, tmp.length - 1)

        MariaDBName = "`" & tmp & "`"

    End Function

    ''' <summary>
    ''' Returns False for the listed words, compared in lower case, and True for every other name.
    ''' MariaDBName therefore appends its suffix when this returns False.
    ''' </summary>
    Private Function ReservedWords(ByRef strTemp) As Boolean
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

    ''' <summary>
    ''' Runs CREATE DATABASE with the given name over cnn2, then reconnects the destination side to
    ''' the new database through the form's disconnect and connect handlers. Returns False for a
    ''' blank name, on any error, or when StopProcessing is set right after the statement. In
    ''' simulation mode it only logs the statement, stores the name in SchemaNameDestination and
    ''' returns True without reconnecting.
    ''' </summary>
    Public Function CreateDB_MariaDB(ByVal NewDBMariaDBName As String) As Boolean
        Dim cultureInfo As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Dim SQL As String
        Dim rst As ADODB.Recordset = Nothing

        Try

            If Trim(NewDBMariaDBName) <> "" Then
                ' The name goes into the statement exactly as passed, without MariaDBName quoting.
                SQL = "CREATE DATABASE " & NewDBMariaDBName

                If SimulateConversion = False Then
                    StoreDebugInfo("SUB:  CreateDB_MariaDB - SQL: ", SQL)
                    rst = cnn2.Execute(SQL)
                Else
                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureInfo.CultureInfo)
                    StoreDebugInfo("SUB:  CreateDB_MariaDB - Message   : ", glbSUBS.msg & SQL)
                End If

                'Check if user wants to cancel the process
                If StopProcessing = True Then Exit Function

                CreateDB_MariaDB = True
                ' The colon joins two statements under the single-line If, so both the assignment
                ' and the Exit Function happen only in simulation.
                If SimulateConversion Then SchemaNameDestination = NewDBMariaDBName : Exit Function

                ' Type, DSN and password are saved before the disconnect handler runs and written
                ' back afterwards, together with the new database name, so the connect handler
                ' opens the new database with the same settings.
                Dim destDBType As String = frmDBConverter.cmbDestDBtype.Text
                Dim destDSN As String = frmDBConverter.cmbDestDSN.Text
                Dim destPasswd As String = frmDBConverter.txtPasswordDestination.Text

                ' Calls the click handler directly, with the button as sender and empty event
                ' arguments, as a click on it would.
                Call frmDBConverter.cmdDisconnectDestDB_Click(frmDBConverter.cmdDisconnectDestDB, New System.EventArgs())

                frmDBConverter.cmbDestDBtype.Text = destDBType
                frmDBConverter.cmbDestDSN.Text = destDSN
                frmDBConverter.txtPasswordDestination.Text = destPasswd
                frmDBConverter.txtDestDBName.Text = NewDBMariaDBName

                Call frmDBConverter.cmdConnectDestDB_Click(frmDBConverter.cmdConnectDestDB, New System.EventArgs())
            Else
                ' A blank or whitespace-only name is rejected before any SQL is built.
                CreateDB_MariaDB = False
            End If

            Exit Function
        Catch ex As Exception
            CreateDB_MariaDB = False ' Fehler
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cultureInfo.CultureInfo)
            StoreDebugInfo("Function:  CreateDB_MariaDB - Message   : ", glbSUBS.msg)
            StoreDebugInfo("Function:  CreateDB_MariaDB - Message   : ", ex.Message)
            If ShowErrorMsgboxes Then
                MsgBox(glbSUBS.msg & ex.Message, vbCritical, Nothing)
            End If

            SimulateConversionSuccess = False
        Finally
            ' Closes the recordset returned by Execute if there is one and it is still open, on
            ' success and on error alike.
            If Not IsNothing(rst) AndAlso rst.State <> ADODB.ObjectStateEnum.adStateClosed Then rst.Close()
        End Try

    End Function

    ''' <summary>
    ''' For each entry of cmbAccessTables in list order, runs CreateTable_MariaDB and, when it
    ''' returns True, CopyTableData_MariaDB, then empties both data grids. Both calls catch their
    ''' own errors, so a failing table does not stop the loop; an error raised here ends it.
    ''' </summary>
    Public Sub CopyTables_MariaDB()

        Dim cultureInfo As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Try
            Dim i As Short

            With frmDBConverter

                ' The upper bound is evaluated once when the For starts, so the check on the next
                ' line ends the loop if the list has become shorter meanwhile.
                For i = 0 To .cmbAccessTables.Items.Count - 1

                    If i > .cmbAccessTables.Items.Count - 1 Then Exit For
                    ' With LicCheck False only the first table is processed.
                    If LicCheck = False And i = 1 Then Exit For

                    ' Both called methods read the table from cmbAccessTables.Text, so selecting
                    ' index i is what points them at the next table.
                    .cmbAccessTables.SelectedIndex = i

                    If CreateTable_MariaDB() = True Then

                        CopyTableData_MariaDB()

                        Call ClearDataGrid(.gridData)
                        Call ClearDataGrid(.gridDataMySQL)

                        Application.DoEvents()
                    End If

                Next

            End With

            Exit Sub

        Catch ex As Exception
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cultureInfo.CultureInfo)
            StoreDebugInfo("SUB:  CopyTables_MariaDB - Message   : ", glbSUBS.msg)
            StoreDebugInfo("SUB:  CopyTables_MariaDB - Message   : ", ex.Message)

            If ShowErrorMsgboxes Then
                MsgBox(glbSUBS.msg & ex.Message, vbCritical, Nothing)
            End If

            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the gridData row at CurrentRowIndex into the destination table with a single INSERT,
    ''' built the same way as in CopyTableData_MariaDB. The values come from the DataTable behind
    ''' gridData instead, and the boolean, date and numeric decisions use TypeAccess codes rather
    ''' than ADO field types. Returns True after execution or simulated logging, and False on error
    ''' or when StopProcessing is set.
    ''' </summary>
    Public Function CopyRow_MariaDB() As Boolean
        Dim cultureInfo As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Dim strSQL1 As String,
            strSQL2 As String,
            strSQL3 As String
        Dim iCol As Integer
        Dim i As Integer
        Dim strADO1 As Object
        Dim rst3 As ADODB.Recordset
        Dim dr As DataRow
        Dim dc As DataColumn
        Dim dt As DataTable

        Dim strDestDBVar As String = String.Empty
        Dim strSrcDBVar As String = String.Empty
        Dim dtFmt_7_121 As String = String.Empty
        Dim dtFmt_122_135 As String = String.Empty
        Dim dtFmt_123 As String = String.Empty
        Dim dtFmt_125 As String = String.Empty
        Dim sourceCulture As String = String.Empty
        Dim sourceDTfmt As String = String.Empty
        Dim targetCulture As String = String.Empty
        Dim targetDTfmt As String = String.Empty
        Dim bolInsertMultiple As Object = False
        Dim strMapString_Tmp As String = String.Empty
        Dim strMappingArg2 As String = String.Empty
        Dim strMapString3 As String = String.Empty


        Try

            strSrcDBVar = frmDBConverter.cmbSrcDBtype.Text
            strDestDBVar = frmDBConverter.cmbDestDBtype.Text


            ' Same single-branch renaming as in the table copy: at most one of the two names
            ' changes.
            If frmDBConverter.cmbSrcDBtype.Text = "MS Access" Then
                strSrcDBVar = "Access"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS Access" Then
                strDestDBVar = "Access"
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "MS SQL Server" Then
                strSrcDBVar = "SQLServer"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS SQL Server" Then
                strDestDBVar = "SQLServer"
            End If


            DetermineDateTimeFormat("DateTimeFormat_" & strSrcDBVar, "DateTimeFormat_" & strDestDBVar, dtFmt_7_121, dtFmt_122_135, dtFmt_123, dtFmt_125, sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)

            ' insert record
            i = 0
            ' The column and value lists start open; commas and closing parentheses are added
            ' column by column.
            strSQL2 = " ("
            strSQL3 = " values ("
            With frmDBConverter

                Dim strAllStandardMapping As String = String.Empty

                Dim bFound As Boolean = False
                Dim bMultipleMapping As Boolean = False
                Dim bMultiple As Short = 0
                Dim strMapping(MaxNoOfAttr) As String
                Dim strMapping2(MaxNoOfAttr) As String
                Dim strMapString As String = String.Empty
                Dim strMapString2 As String = String.Empty

                InitMappingVariables(strMapping, strMapping2, strMapString, strMapString2, frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text, bFound)
                ' Unlike the table copy, txtNewTableDestination is not consulted here: without a
                ' destination mapping list, the source table name is used.
                TableMariaDBName = MariaDBName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, If(strMapString2 = "", frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text))
                strSQL1 = "Insert into " & glbSUBS.SchemaNameDestination & "." & TableMariaDBName    ' wechseln

                ' gridData.DataSource is taken as the DataTable whose current row is read below.
                dt = .gridData.DataSource

                If strMapString <> strMapString2 And strMapString2 <> "" Then
                    ' MultipleMapping found
                    bolInsertMultiple = True
                    bFound = True
                    strMapString_Tmp = strMapString2
                End If

                ' Outside mapping mode, i equals iCol at the start of each column.
                For iCol = 0 To (dt.Columns.Count - 1)
                    ' The row is fetched again for every column. DataRowVersion.Current gives the
                    ' value as it now stands, including edits not yet accepted.
                    dr = dt.Rows(.gridData.CurrentRowIndex)
                    dc = dt.Columns(iCol)
                    ' ToString turns DBNull into an empty string; the DBNull test below still
                    ' reads the raw value.
                    strADO1 = dr(dc, DataRowVersion.Current).ToString

                    ' evaluate Mapping string
                    If bolInsertMultiple Then
                        ' Same mapping walk as in the table copy. Here it runs once per grid
                        ' column, because the loop over columns has no early exit.
                        strMappingArg2 = strMapString_Tmp
                        strMapString3 = strMapString_Tmp

                        i = -1

                        Do Until (InStr(strMappingArg2, "XXX", CompareMethod.Binary) = 0 And strMapString3 <> strMapString2)

                            If InStr(strMapString3, ",", CompareMethod.Binary) > 0 Then
                                strMappingArg2 = Left(strMapString3, InStr(strMapString3, ",", CompareMethod.Binary) - 1)
                                strMapString3 = Mid(strMapString3, InStr(strMapString3, ",", CompareMethod.Binary) + 1)
                            Else
                                strMappingArg2 = strMapString3
                                strMapString3 = String.Empty
                                bolInsertMultiple = False
                            End If

                            i = i + 1
                            strMapString_Tmp = Replace(strMapString_Tmp, strMappingArg2, "XXX")
                        Loop

                    End If

                    Try
                        ' skip missing fields from table input
                        If IsDBNull(dr(dc, DataRowVersion.Current)) Then

                            strADO1 = ""       ' set empty string if field is DBNull
                            i = i + 1
                        Else
                            strADO1 = NonNull(strADO1)

                            If strADO1 <> "" Then
                                strADO1 = Replace(strADO1, "'", "''")
                                strADO1 = Replace(strADO1, Chr(18), " ")
                                strADO1 = Replace(strADO1, vbNullChar, "")
                                ' The comma-to-dot change applies only to columns whose TypeAccess
                                ' code is single, double, currency or numeric. The code is read at
                                ' i + 1 because i is still 0-based at this point.
                                If TypeAccess(i + 1) = ADODB.DataTypeEnum.adSingle Or TypeAccess(i + 1) = ADODB.DataTypeEnum.adDouble Or TypeAccess(i + 1) = ADODB.DataTypeEnum.adCurrency Or TypeAccess(i + 1) = ADODB.DataTypeEnum.adNumeric Then strADO1 = Replace(strADO1, ",", ".")
                            End If

                            If InStr(strADO1, "\", CompareMethod.Binary) > 0 Then
                                strADO1 = Replace(strADO1, "\", "\\")
                            End If

                            ' After this increment TypeAccess(i) belongs to the current column, as
                            ' in the table copy.
                            i = i + 1
                            ' The column keeps its own type: a value taken as a date below is converted as one.
                            Dim TypeOfColumn As String = TypeAccess(i)

                            ' if field type is a date or time, check for valid date
                            If glbSUBS.ChangeTimestamp2TextColumnFormat = True And TypeAccess(i) <> 121 And TypeAccess(i) <> 122 And TypeAccess(i) <> 123 And TypeAccess(i) <> 124 And TypeAccess(i) <> 7 And TypeAccess(i) <> 135 Then

                                Dim parsedDate As Date
                                If DateTime.TryParse(Convert.ToString(strADO1), parsedDate) = True Then
                                    TypeAccess(i) = 122
                                    StoreDebugInfo("SUB:  CopyRowData_MariaDB - Valid date: ", strADO1)
                                Else
                                    StoreDebugInfo("SUB:  CopyRowData_MariaDB - Invalid date: ", strADO1)
                                End If
                            End If

                            strADO1 = ConvDateFromSource2Targetformat(strADO1, CDbl(TypeAccess(i)), sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)

                            If Len(strADO1) > 0 And InStr(strADO1, " ", CompareMethod.Binary) = 0 Then

                                If TypeAccess(i) = 7 Or TypeAccess(i) = 121 Then
                                    ' adDate
                                    strADO1 = Replace(strADO1, "/", ".")
                                    strADO1 = DateRemoveGarbage(strADO1)
                                    strADO1 = Format(CDate(strADO1), dtFmt_7_121)
                                ElseIf TypeAccess(i) = 122 Or TypeAccess(i) = 135 Then
                                    ' adDBTimeStamp
                                    strADO1 = Replace(strADO1, "/", ".")
                                    strADO1 = DateRemoveGarbage(strADO1)
                                    strADO1 = Format(CDate(strADO1), dtFmt_122_135)
                                ElseIf TypeAccess(i) = 123 Then
                                    strADO1 = Replace(strADO1, "/", ".")
                                    strADO1 = DateRemoveGarbage(strADO1)
                                    strADO1 = Format(CDate(strADO1), dtFmt_123)
                                ElseIf TypeAccess(i) = 124 Then
                                    strADO1 = Replace(strADO1, "/", ".")
                                    strADO1 = DateRemoveGarbage(strADO1)
                                    strADO1 = Format(CDate(strADO1), dtFmt_7_121)
                                ElseIf TypeAccess(i) = 125 Then
                                    strADO1 = Replace(strADO1, "/", ".")
                                    strADO1 = DateRemoveGarbage(strADO1)
                                    strADO1 = Format(CDate(strADO1), dtFmt_125)
                                End If

                            End If
                            TypeAccess(i) = TypeOfColumn

                        End If

                        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression7", cultureInfo.CultureInfo)
                        If frmDBConverter.cmbMappingName.Text <> glbSUBS.msg Then

                            For bFnd As Short = 1 To UBound(strMapping)
                                If strMapping(bFnd) = String.Empty Then Exit For

                                ' Mapping entries are matched against the DataTable column name.
                                If InStr(strMapping(bFnd), dc.ColumnName, CompareMethod.Binary) > 0 Then

                                    bFound = True

                                    If InStr(strMapping(bFnd), ",", CompareMethod.Binary) > 0 Then

                                        Dim strMappingArg1 As String = strMapping(bFnd)

                                        If bMultiple = 0 Then

                                            Do While (InStr(strMappingArg1, ",", CompareMethod.Binary) <> 0)
                                                strMappingArg1 = Mid(strMappingArg1, InStr(strMappingArg1, ",", CompareMethod.Binary) + 1)
                                                bMultiple += 1
                                                If InStr(strMappingArg1, ",", CompareMethod.Binary) = 0 Then
                                                    bMultiple += 1
                                                End If
                                            Loop
                                        Else
                                            bMultiple -= 1
                                        End If

                                        bMultipleMapping = True
                                    Else
                                        bMultipleMapping = False
                                    End If

                                    Exit For
                                Else
                                    bFound = False
                                End If
                            Next bFnd
                        End If

                        ' only add fields and values which are standard specified
                        If bFound = True Then

                            If bMultipleMapping = False Or (bMultiple > 1 And bMultipleMapping = True) Then
                                ' No Multiple Column Insert
                                If strMappingArg2 <> "" Then
                                    strSQL2 = strSQL2 & MariaDBName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, strMappingArg2)
                                Else
                                    strSQL2 = strSQL2 & MariaDBName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, dt.Columns(iCol).ColumnName)
                                End If

                                ' Code 11 marks a boolean, and only codes 7 and 122 count as dates
                                ' for quoting. An empty value of any other type becomes an empty
                                ' quoted string.
                                If TypeAccess(i) = 11 And Not IsDBNull(dr(dc, DataRowVersion.Current)) Then
                                    ' BOOLEAN
                                    strSQL3 = strSQL3 & strADO1.Trim
                                ElseIf TypeAccess(i) = 7 Or TypeAccess(i) = 122 Or IsDBNull(dr(dc, DataRowVersion.Current)) And Not bMultipleMapping Then
                                    If strADO1.Trim.Length > 0 Then
                                        strSQL3 = strSQL3 & "'" & strADO1.Trim
                                    Else
                                        strSQL3 = strSQL3 & "NULL"
                                    End If
                                Else
                                    strSQL3 = strSQL3 & "'" & strADO1.Trim
                                End If
                            ElseIf bMultiple > 0 And bMultipleMapping = True Then
                                ' Multiple Column Insert

                                If TypeAccess(i) = 11 Then
                                    ' BOOLEAN
                                    strSQL3 = strSQL3 & strADO1.Trim
                                ElseIf TypeAccess(i) = 7 Or TypeAccess(i) = 122 Then
                                    If strADO1.Trim.Length > 0 Then
                                        strSQL3 = strSQL3 & " " & strADO1.Trim
                                    Else
                                        strSQL3 = strSQL3 & "NULL"
                                    End If
                                Else
                                    strSQL3 = strSQL3 & " " & strADO1.Trim
                                End If

                            End If

                            ' next field
                            If bMultiple = 0 Or (bMultiple <= 1 And bMultipleMapping = True) Then
                                bMultiple = 0           ' reset Multiple Column Flag
                                ' The column list is closed with a plain ")" or ",", since names
                                ' from MariaDBName already end with a backtick.
                                If i = dt.Columns.Count Then
                                    ' Insert Colums Statement
                                    strSQL2 = strSQL2 & ")"

                                    ' Insert Values Statement
                                    If TypeAccess(i) = 11 And Not IsDBNull(dr(dc, DataRowVersion.Current)) Then
                                        strSQL3 = strSQL3 & ")"
                                    ElseIf TypeAccess(i) = 7 Or TypeAccess(i) = 122 Or IsDBNull(dr(dc, DataRowVersion.Current)) And Not bMultipleMapping Then
                                        If strADO1.Trim.Length > 0 Then
                                            strSQL3 = strSQL3 & "')"
                                        Else
                                            strSQL3 = strSQL3 & ")"
                                        End If
                                    Else
                                        strSQL3 = strSQL3 & "')"
                                    End If
                                Else
                                    ' Insert Colums Statement
                                    strSQL2 = strSQL2 & ","

                                    ' Insert Values Statement
                                    If TypeAccess(i) = 11 And Not IsDBNull(dr(dc, DataRowVersion.Current)) Then
                                        strSQL3 = SQLaddString(strSQL3, ",")
                                    ElseIf TypeAccess(i) = 7 Or TypeAccess(i) = 122 Or IsDBNull(dr(dc, DataRowVersion.Current)) And Not bMultipleMapping Then
                                        If strADO1.Trim.Length > 0 Then
                                            strSQL3 = SQLaddString(strSQL3, "',")
                                        Else
                                            strSQL3 = SQLaddString(strSQL3, ",")
                                        End If
                                    Else
                                        strSQL3 = SQLaddString(strSQL3, "',")
                                    End If
                                End If

                            End If

                        End If

                    Catch ex As Exception
                        Throw
                    End Try
                Next iCol
            End With

            ' A trailing comma left by a last column outside the mapping is replaced by the
            ' closing parenthesis, as in the table copy.
            If Right(strSQL2, 1) = "," Then
                strSQL2 = Left(strSQL2, strSQL2.Length - 1)
                strSQL2 = strSQL2 & ")"
            End If
            If Right(strSQL3, 1) = "," Then
                strSQL3 = Left(strSQL3, strSQL3.Length - 1)
                strSQL3 = strSQL3 & ")"
            End If

            strSQL1 = strSQL1 & strSQL2 & strSQL3 & ";"

            Debug.WriteLine(strSQL1)

            If SimulateConversion = False Then
                StoreDebugInfo("SUB:  CopyRow_MariaDB - SQL: ", strSQL1)
                rst3 = cnn2.Execute(strSQL1)

            Else
                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureInfo.CultureInfo)
                StoreDebugInfo("SUB:  CopyRow_MariaDB - Message   : ", glbSUBS.msg & strSQL1)
            End If

            'Check if user wants to cancel the process
            If StopProcessing = True Then Exit Function

            ' Also True in simulation mode, where the statement was only logged.
            CopyRow_MariaDB = True
            Exit Function

        Catch ex As Exception
            CopyRow_MariaDB = False ' Fehler
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cultureInfo.CultureInfo)
            StoreDebugInfo("Function:  CopyRow_MariaDB - Message   : ", glbSUBS.msg)
            StoreDebugInfo("Function:  CopyRow_MariaDB - Message   : ", ex.Message)
            If ShowErrorMsgboxes Then
                MsgBox(glbSUBS.msg & ex.Message, vbCritical, Nothing)
            End If

            SimulateConversionSuccess = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Returns k unchanged except for two bare times: "00:00:00" becomes today's date as text in
    ''' the current culture, and "00:00:01" becomes a fixed date-time constant. The callers then
    ''' format a full date instead of a bare time. The parameter and the result are untyped, so both
    ''' are Objects compared late-bound.
    ''' </summary>
    Private Function DateRemoveGarbage(k)
        'Special Feature - CDate not working in JET or other programs strange time stamp

        If k = "00:00:00" Then
            k = CStr(Today)
        ElseIf k = "00:00:01" Then
            k = CStr(#1/1/1990 12:00:01 AM#)
        End If
        DateRemoveGarbage = k
    End Function

End Module
