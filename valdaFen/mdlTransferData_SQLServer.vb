' Creates tables in SQL Server over the ADODB connection cnn2 and fills them.
' CreateTable_SQLServer builds and runs a CREATE TABLE, plus optional CREATE INDEX statements,
' from the column names in lstAccessTable and the 1-based type codes in TypeAccess.
' CopyTableData_SQLServer reads the source table over cnn and writes each row as one INSERT with
' its values inlined in the SQL text; CopyRow_SQLServer does the same for the current row of the
' gridData table. CopyTables_SQLServer runs the first two for each entry of cmbAccessTables, and
' runs the data copy only when the table was created. Settings come from frmDBConverter controls
' and module-level globals: SimulateConversion turns every write into a debug-log entry,
' StopProcessing is checked after the statements to leave early, and SQLServerName bracket-quotes
' every name.
Imports ADODB
Imports System.Globalization

Module mdlTransferData_SQLServer

    ''' <summary>
    ''' Destination table name shared by the methods below. CreateTable_SQLServer sets it
    ''' bracket-quoted through SQLServerName. After a real run it strips every [ and ] from it
    ''' before adding it to cmbMySQLTables. CopyTableData_SQLServer and CopyRow_SQLServer overwrite
    ''' it with a freshly quoted name, and the Catch messages and the IDENTITY_INSERT helpers
    ''' receive whatever value it holds at that moment.
    ''' </summary>
    Public TableSQLServerName As String

    ''' <summary>
    ''' Returns True once the CREATE TABLE and each requested CREATE INDEX has been run, or logged
    ''' under SimulateConversion. A stop request or any exception leaves the result False, and
    ''' CopyTables_SQLServer then skips the data copy for this table. Column names come from the
    ''' lstAccessTable items and their types from TypeAccess at the same position plus one.
    ''' </summary>
    Public Function CreateTable_SQLServer() As Boolean

        Dim cultureInfoDisplayItem As Object
        ' Declared Object, so the later .CultureInfo reads are late-bound; the cast runs outside
        ' the Try, so a failure here is not handled by this method's Catch.
        cultureInfoDisplayItem = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Dim i As Short
        Dim SqlStrCreateTable As String
        Dim rs As Recordset

        Try

            With frmDBConverter

                ' An empty txtNewTableDestination keeps the source table's name; otherwise the
                ' typed name is used. Either way the result is bracket-quoted, so a source named
                ' Order Lines with AllowSpaces False becomes [Order_Lines].
                If Len(.txtNewTableDestination.Text) = 0 Then
                    TableSQLServerName = CStr(SQLServerName(AllowSpecialChars, AllowSpaces, .cmbAccessTables.Text))
                Else
                    TableSQLServerName = CStr(SQLServerName(AllowSpecialChars, AllowSpaces, .txtNewTableDestination.Text))
                End If
                ' Message texts come from cls_FormLanguageSwitchSingleton in the chosen UI
                ' language and are appended to txtStatus, which this module never clears.
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message41", cultureInfoDisplayItem.CultureInfo)
                .txtStatus.Text = .txtStatus.Text & msg & TableSQLServerName & vbCrLf
                ' TableSQLServerName is already quoted, so this second SQLServerName pass drops
                ' the outer brackets and adds them back. The reserved-word test then sees the
                ' bracketed text and adds no second _c. With database D and schema S the statement
                ' starts 'Create Table D.S.[Order_Lines] ('.
                SqlStrCreateTable = "Create Table " & .txtDatabaseDestination.Text & "." & SchemaNameDestination & "." & SQLServerName(AllowSpecialChars, AllowSpaces, TableSQLServerName) & " ("

                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message42", cultureInfoDisplayItem.CultureInfo)
                .txtStatus.Text = .txtStatus.Text & msg & vbCrLf & "-----------------------" & vbCrLf
                ' DoEvents lets pending window messages run, so txtStatus repaints before the
                ' column loop.
                System.Windows.Forms.Application.DoEvents()

                ' Points TypeSQLServerIndex at the index array of the selected source type. For MS
                ' SQL Server, or a type not listed here, the array keeps its current contents.
                ' Both the NTEXT check and the index step below read this array.
                If .cmbSrcDBtype.Text = "MS Access" Then
                    TypeSQLServerIndex = TypeAccessIndex
                ElseIf .cmbSrcDBtype.Text = "MS SQL Server" Then
                    TypeSQLServerIndex = TypeSQLServerIndex
                ElseIf .cmbSrcDBtype.Text = "MariaDB" Then
                    TypeSQLServerIndex = TypeMariaDBIndex
                ElseIf .cmbSrcDBtype.Text = "MySQL" Then
                    TypeSQLServerIndex = TypeMySQLIndex
                ElseIf .cmbSrcDBtype.Text = "Oracle" Then
                    TypeSQLServerIndex = TypeOracleIndex
                ElseIf .cmbSrcDBtype.Text = "PostgreSQL" Then
                    TypeSQLServerIndex = TypePostgreSQLIndex
                ElseIf .cmbSrcDBtype.Text = "SQLite" Then
                    TypeSQLServerIndex = TypeSQLiteIndex
                End If

                ' i runs 0-based over the column list, while TypeAccess and TypeAccessLength are
                ' read 1-based at i + 1, so both must hold the columns in lstAccessTable order. An
                ' empty list yields 'Create Table ... ();', which the server rejects, so the Catch
                ' returns False.
                For i = 0 To .lstAccessTable.Items.Count - 1
                    Dim strSQLServerType As String = SQLServerType(CShort(TypeAccess(i + 1)), i + 1)

                    ' SQL Server does not accept an ntext column as an index key. A column that
                    ' would become NTEXT and whose name appears in any index definition is
                    ' therefore created as VARCHAR(255). The match is a substring test on the
                    ' whole definition text, so a short name such as id also matches inside longer
                    ' names. One message box appears for each matching entry.
                    If strSQLServerType = "NTEXT" Then
                        Dim j As Short
                        ' Unlike the index step below, which starts at entry 1, this check also
                        ' looks at entry 0.
                        For j = 0 To UBound(TypeSQLServerIndex)
                            'ATTENTION: These 2 colums can also have other names
                            If InStr(TypeSQLServerIndex(j), CStr(.lstAccessTable.Items(i))) > 0 Then
                                strSQLServerType = "VARCHAR(255)"
                                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message29", cultureInfoDisplayItem.CultureInfo)
                                MsgBox(msg, vbInformation)
                            End If
                        Next j
                    End If

                    ' Each column adds '[name] TYPE'; a code 202 column Title with length 80 gives
                    ' '[Title] VARCHAR(80)'.
                    SqlStrCreateTable = SqlStrCreateTable & SQLServerName(AllowSpecialChars, AllowSpaces, .lstAccessTable.Items(i)) & " " & strSQLServerType
                    ' Code 900 maps to INT in SQLServerType and also gets IDENTITY(1,1) here, so
                    ' the server numbers the column from 1 in steps of 1. Writing source values
                    ' into such a column needs IDENTITY_INSERT, which the copy methods handle
                    ' through is_identity_SQLServer_ON.
                    If TypeAccess(i + 1) = "900" Then
                        SqlStrCreateTable = SqlStrCreateTable & " IDENTITY(1,1)"
                    End If
                    ' A comma separates the columns and none follows the last one, so three
                    ' columns yield '[a] INT, [b] BIT, [c] NTEXT' before the closing ');' is
                    ' appended after the loop.
                    If i = .lstAccessTable.Items.Count - 1 Then
                        SqlStrCreateTable = SqlStrCreateTable
                    Else
                        SqlStrCreateTable = SqlStrCreateTable & ", "
                    End If
                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message43", cultureInfoDisplayItem.CultureInfo)
                    ' The status line calls SQLServerType again, so it shows the mapped type, not
                    ' a VARCHAR(255) chosen by the index check above.
                    .txtStatus.Text = .txtStatus.Text & msg _
                        & .lstAccessTable.Items(i) & "/" _
                        & SQLServerType(CInt(TypeAccess(i + 1)), i + 1) & vbCrLf
                Next i

                SqlStrCreateTable = SqlStrCreateTable & ");"

                ' Under SimulateConversion nothing is sent to cnn2: the statement is only written
                ' to the debug log behind the Message32 text, and the method carries on as if it
                ' had run. A stop request right after this step exits the Try with the result
                ' still False.
                If Not SimulateConversion Then
                    StoreDebugInfo("SUB:  CreateTable_SQLServer - SQL: ", SqlStrCreateTable, "", "", "", "")
                    rs = cnn2.Execute(SqlStrCreateTable)
                Else
                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureInfoDisplayItem.CultureInfo)
                    StoreDebugInfo("SUB:  CreateTable_SQLServer - Message   : ", msg & SqlStrCreateTable, "", "", "", "")
                End If
                '        Acces-data saved in SQLServer
                If StopProcessing Then Exit Try

                ' The chkCreateIndexMySQL checkbox also controls index creation for SQL Server.
                ' Indexes are created after the table, each as its own statement, and
                ' SqlStrCreateTable is reused as the buffer.
                If .chkCreateIndexMySQL.Checked Then
                    Dim SqlStr0 As String
                    ' Index definitions start at entry 1; a list without entry 1, or with entry 1
                    ' Nothing, builds no index.
                    If UBound(TypeSQLServerIndex) > 0 AndAlso Not IsNothing(TypeSQLServerIndex(1)) Then
                        For i = 1 To UBound(TypeSQLServerIndex)
                            SqlStr0 = TypeSQLServerIndex(i)
                            ' Reset for every entry, so no name, column list or flag carries over
                            ' from the previous definition.
                            Dim blnUnique As Boolean = False
                            Dim blnPrimary As Boolean = False
                            Dim IndexName As String = String.Empty
                            Dim IndexColumns As String = String.Empty
                            Dim PKColumns As String = String.Empty

                            ' A UNIQUE entry reads as 'UNIQUE name (cols), ...': the name runs to
                            ' the first space and the rest starts after it. If no space follows
                            ' the name, InStr gives 0, Left receives -1 and throws, and the method
                            ' ends in the Catch with False.
                            If Left(SqlStr0, 7) = "UNIQUE " Then
                                blnUnique = True
                                SqlStr0 = Mid(SqlStr0, 8)
                                IndexName = Left(SqlStr0, InStr(SqlStr0, " ") - 1)
                                SqlStr0 = Mid(SqlStr0, InStr(SqlStr0, " ") + 1)
                            ElseIf Left(SqlStr0, 6) = "INDEX " Then
                                SqlStr0 = Mid(SqlStr0, 7)
                                IndexName = Left(SqlStr0, InStr(SqlStr0, " (") - 1)
                                SqlStr0 = Mid(SqlStr0, InStr(SqlStr0, " (") + 2)
                            End If
                            ' Three shapes of column text are handled. For UNIQUE followed by
                            ' '),', the text up to that point is kept with every '(' removed, and
                            ' SqlStr0 moves past '), '. Traced: 'UNIQUE uq1 (c1,c2), ADD PRIMARY
                            ' KEY (id);' gives IndexName uq1 and IndexColumns c1,c2, and leaves
                            ' 'ADD PRIMARY KEY (id);'.
                            If InStr(SqlStr0, "),") > 0 And blnUnique Then
                                IndexColumns = Left(SqlStr0, InStr(SqlStr0, "),") - 1)
                                IndexColumns = Replace(IndexColumns, "(", "")
                                SqlStr0 = Mid(SqlStr0, InStr(SqlStr0, "), ") + 3)
                            ElseIf InStr(SqlStr0, "),") > 0 And Not blnUnique Then
                                IndexColumns = Replace(SqlStr0, "),(", """,""")
                                IndexColumns = Replace(IndexColumns, ";", "")
                                IndexColumns = Replace(IndexColumns, "(", """")
                                IndexColumns = Replace(IndexColumns, ")", "")
                                SqlStr0 = IndexColumns
                                IndexColumns = Left(SqlStr0, InStr(SqlStr0, ",") - 1)
                                SqlStr0 = Mid(SqlStr0, InStr(SqlStr0, ", ") + 2)
                            ElseIf InStr(SqlStr0, ");") > 0 Then
                                IndexColumns = SqlStr0
                                If InStr(SqlStr0, "(") = 1 Then IndexColumns = Mid(IndexColumns, 2)
                                IndexColumns = Left(IndexColumns, InStr(IndexColumns, ");") - 1)
                            End If
                            ' A remaining 'ADD PRIMARY KEY (' clause is skipped by its 17
                            ' characters, and the text up to ');' is stored in PKColumns.
                            If Left(SqlStr0, 16) = "ADD PRIMARY KEY " Then
                                blnPrimary = True
                                SqlStr0 = Mid(SqlStr0, 18)
                                If InStr(SqlStr0, ");") > 0 Then
                                    PKColumns = Left(SqlStr0, InStr(SqlStr0, ");") - 1)
                                End If
                            End If
                            ' Traced for 'INDEX ix1 (c1, c2);': IndexColumns 'c1, c2' becomes
                            ' 'c1,c2' and then '"c1","c2"' inside the outer quotes, giving CREATE
                            ' INDEX ix1 ON D.S.[T] ("c1","c2");.
                            If blnUnique Then
                                SqlStrCreateTable = "CREATE UNIQUE INDEX "
                            Else
                                SqlStrCreateTable = "CREATE INDEX "
                            End If
                            ' Each column of IndexColumns gets its own pair of double quotes, which
                            ' SQL Server reads as quoted identifiers while QUOTED_IDENTIFIER is ON.
                            SqlStrCreateTable = SqlStrCreateTable & IndexName & " ON " & .txtDatabaseDestination.Text & "." & SchemaNameDestination & "." & SQLServerName(AllowSpecialChars, AllowSpaces, TableSQLServerName) & " (""" & Replace(Replace(IndexColumns, ", ", ","), ",", """,""") & """)"
                            SqlStrCreateTable = SqlStrCreateTable & ";"
                            ' Each index statement is run or logged on its own. An index that
                            ' fails after the table exists sends the method to the Catch, which
                            ' returns False although the table remains.
                            If Not SimulateConversion Then
                                StoreDebugInfo("SUB:  CreateTable_SQLServer - SQL: ", SqlStrCreateTable, "", "", "", "")
                                rs = cnn2.Execute(SqlStrCreateTable)
                            Else
                                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureInfoDisplayItem.CultureInfo)
                                StoreDebugInfo("SUB:  CreateTable_SQLServer - Message   : ", msg & SqlStrCreateTable, "", "", "", "")
                            End If
                            ' A stop request between indexes leaves the result False, although the
                            ' table and the earlier indexes already exist.
                            If StopProcessing Then Exit Try
                        Next
                    End If
                End If
                ' After a real run the name loses every [ and ], including any ]] doubled by
                ' quoting, and is added once to cmbMySQLTables and selected there. Under
                ' simulation TableSQLServerName stays bracketed and the list is left as it is.
                If Not SimulateConversion Then
                    TableSQLServerName = Replace(TableSQLServerName, "[", "")
                    TableSQLServerName = Replace(TableSQLServerName, "]", "")
                    If Not .cmbMySQLTables.Items.Contains(TableSQLServerName) Then .cmbMySQLTables.Items.Add(TableSQLServerName)
                    .cmbMySQLTables.Text = TableSQLServerName
                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message38", cultureInfoDisplayItem.CultureInfo)
                    .txtStatus.Text = .txtStatus.Text & msg & TableSQLServerName & vbCrLf
                End If
                CreateTable_SQLServer = True
                System.Windows.Forms.Application.DoEvents()
            End With  'frmDBConverter

            Exit Function

        Catch ex As Exception
            ' Any exception, from the server or from parsing an index entry, is reported with the
            ' table name. The message box appears only when ShowErrorMsgboxes is set, and
            ' SimulateConversionSuccess is set to False in every mode.
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message28", cultureInfoDisplayItem.CultureInfo)
            With frmDBConverter
                .txtStatus.Text = .txtStatus.Text & msg & TableSQLServerName & vbCrLf
            End With
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message26", cultureInfoDisplayItem.CultureInfo)
            StoreDebugInfo("Function:  CreateTable_SQLServer - Message   : ", msg, "", "", "", "")
            StoreDebugInfo("Function:  CreateTable_SQLServer - Message   : ", ex.Message, "", "", "", "")
            If ShowErrorMsgboxes Then
                MsgBox(msg & ex.Message, MsgBoxStyle.Critical)
            End If
            CreateTable_SQLServer = False
            SimulateConversionSuccess = False
        End Try

    End Function

    ''' <summary>
    ''' Copies every row of the table selected in cmbAccessTables into TableSQLServerName, one
    ''' INSERT per row. A column mapping set up by InitMappingVariables can be applied, and the
    ''' source rows are deleted afterwards when optDataDelete is checked. Errors are caught and
    ''' reported here and nothing is returned, so the caller cannot tell whether the copy finished.
    ''' </summary>
    Public Sub CopyTableData_SQLServer()

        Dim cultureInfoDisplayItem As Object
        cultureInfoDisplayItem = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Dim SqlStrInsTable As String
        Dim SqlStrInsTable1 As String
        Dim SqlStrInsTable2 As String
        Dim SqlStrInsTable3 As String
        Dim SqlStrInsTable4 As String
        Dim Fld As Field
        Dim rs1 As Recordset
        ' Starts as Nothing and is handed to the IDENTITY_INSERT helpers and to Execute for each
        ' row's result.
        Dim rs2 As Recordset = Nothing
        Dim FieldIndex, y As Integer
        Dim Temp As String = ""  'field content
        ' Declared Object and tested with CBool. True means the mapped column list in
        ' CopyColumnsNewName is still being walked, one field per pass.
        Dim SplitCopyTableLastColumn As Object = False
        Dim InsertDone As Boolean = False
        ' Becomes True after the first row has gone through is_identity_SQLServer_ON, and it
        ' decides whether the matching OFF call runs after the loop.
        Dim IdentityInsertTried As Boolean = False

        Dim dtFmt_7_121 As String = String.Empty
        Dim dtFmt_122_135 As String = String.Empty
        Dim dtFmt_125 As String = String.Empty
        Dim targetCulture As String = String.Empty
        Dim targetDTfmt As String = String.Empty
        Dim sourceDBtype As String = String.Empty
        Dim destDBtype As String = String.Empty
        Dim sourceCulture As String = String.Empty
        Dim sourceDTfmt As String = String.Empty
        Dim dtFmt_123 As String = String.Empty

        Try
            ' The combo texts double as suffixes of setting keys: MS Access and MS SQL Server are
            ' shortened to Access and SQLServer, and other types are used as shown, so MySQL gives
            ' the key DateTimeFormat_MySQL.
            sourceDBtype = frmDBConverter.cmbSrcDBtype.Text
            destDBtype = frmDBConverter.cmbDestDBtype.Text
            If frmDBConverter.cmbSrcDBtype.Text = "MS Access" Then
                sourceDBtype = "Access"
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "MS SQL Server" Then
                sourceDBtype = "SQLServer"
            End If
            If frmDBConverter.cmbDestDBtype.Text = "MS Access" Then
                destDBtype = "Access"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS SQL Server" Then
                destDBtype = "SQLServer"
            End If
            ' Called once per table. The four format strings and the source and target culture and
            ' format values passed here are then used for every date in every row.
            DetermineDateTimeFormat("DateTimeFormat_" & sourceDBtype, "DateTimeFormat_" & destDBtype, dtFmt_7_121, dtFmt_122_135, dtFmt_123, dtFmt_125, sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)

            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message53", cultureInfoDisplayItem.CultureInfo)
            Dim AccessInfo As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message54", cultureInfoDisplayItem.CultureInfo)
            Dim ServerInfo As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message55", cultureInfoDisplayItem.CultureInfo)
            With frmDBConverter
                .txtStatus.Text = .txtStatus.Text & msg & .cmbAccessTables.Text & " (" & .cmbSrcDBtype.Text & ") " & AccessInfo & TableSQLServerName & " (" & .cmbDestDBtype.Text & ") " & ServerInfo & vbCrLf & "------------------------" & vbCrLf
            End With

            Dim SplitCopyTableSource As String = String.Empty
            Dim TakeColumn As Boolean = False
            Dim SplitCopyTableActualColumnStarted As Boolean = False
            Dim i As Short = 0
            Dim SplitCopyTableDestination(MaxNoOfAttr) As String
            Dim SplitCopyColumnsPart(MaxNoOfAttr) As String
            Dim SplitCopyTableNewName As String = String.Empty
            Dim CopyColumnsNewName As String = String.Empty
            Dim SplitCopyTableDestination1 As String = String.Empty
            Dim CopyColumnsLastPart As String = String.Empty
            Dim CopyColumnsActualPart As String = String.Empty
            ' SplitCopyTableDestination has MaxNoOfAttr + 1 slots; the lookup below reads from slot 1
            ' up to the first empty one.
            InitMappingVariables(SplitCopyTableDestination, SplitCopyColumnsPart, SplitCopyTableNewName, CopyColumnsNewName, frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text, TakeColumn)
            'Get data from Access
            SqlStrInsTable = retrieveDataFromSourceTable(SplitCopyTableNewName, SchemaNameSource, frmDBConverter.cmbSrcDBtype.Text, frmDBConverter.cmbAccessTables.Text)
            StoreDebugInfo("SUB:  CopyTableData_SQLServer - SQL: ", SqlStrInsTable, "", "", "", "")
            ' The source SELECT runs on cnn even under SimulateConversion, so a dry run still
            ' walks the source rows; only the writes are skipped.
            rs1 = cnn.Execute(SqlStrInsTable)
            If StopProcessing Then Exit Sub

            If SimulateConversion Then
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureInfoDisplayItem.CultureInfo)
                StoreDebugInfo("SUB:  CopyTableData_SQLServer - Message   : ", msg & SqlStrInsTable, "", "", "", "")
            End If

            ' An empty source builds no INSERT and writes no total line to the status box.
            If Not rs1.EOF Then

                ' y numbers the row being built, starting at 1. After the loop y - 1 is the count
                ' reported, so three rows leave y at 4.
                y = 1
                Do
                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message52", cultureInfoDisplayItem.CultureInfo)
                    With frmDBConverter
                        .txtStatus.Text = .txtStatus.Text & msg & y & vbCrLf & "------------" & vbCrLf
                    End With
                    ' Recomputed for every row from the checkboxes and the new name in
                    ' txtNewTableDestination, else the source name in cmbAccessTables, or with a
                    ' mapping the destination table in cmbMySQLTables. It replaces the bracket-free
                    ' name CreateTable_SQLServer leaves after a real run.
                    TableSQLServerName = SQLServerName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, If(CopyColumnsNewName = "", If(frmDBConverter.txtNewTableDestination.Text = "", frmDBConverter.cmbAccessTables.Text, frmDBConverter.txtNewTableDestination.Text), frmDBConverter.cmbMySQLTables.Text))

                    FieldIndex = 0
                    ' The table part of the INSERT. The column list and the values list are built
                    ' separately in SqlStrInsTable2 and SqlStrInsTable3 and joined once the row is
                    ' complete.
                    SqlStrInsTable1 = "Insert into " & frmDBConverter.txtDatabaseDestination.Text & "." & SchemaNameDestination & "." & TableSQLServerName
                    SqlStrInsTable2 = " ("
                    SqlStrInsTable3 = " values ("

                    ' Split mode is chosen per row when the mapping names a column list that
                    ' differs from SplitCopyTableNewName. SplitCopyTableDestination1 is reset to
                    ' the full list each row, so the XXX marks of the previous row are gone.
                    If SplitCopyTableNewName <> CopyColumnsNewName And CopyColumnsNewName <> "" Then
                        SplitCopyTableLastColumn = True
                        TakeColumn = True
                        SplitCopyTableDestination1 = CopyColumnsNewName
                    End If

                    ' Without split mode the For Each passes once over every field, and the loop
                    ' ends because SplitCopyTableLastColumn stays False. In split mode the For
                    ' Each leaves after one field, and this loop repeats until the last listed
                    ' name has been consumed.
                    Do
                        For Each Fld In rs1.Fields
                            ' iterate thru each of the fields in the current record

                            If CBool(SplitCopyTableLastColumn) Then
                                CopyColumnsLastPart = SplitCopyTableDestination1
                                CopyColumnsActualPart = SplitCopyTableDestination1
                                FieldIndex = -1
                                ' Walks the comma list in CopyColumnsNewName and marks each
                                ' consumed name with XXX in SplitCopyTableDestination1, so
                                ' FieldIndex ends as the position of the next unconsumed name.
                                ' For "a,b,c" the first pass gives field 0 as a, the next gives
                                ' field 1 as b, and the third gives field 2 as c; the third also
                                ' sets SplitCopyTableLastColumn to False and ends split mode.
                                ' Replace swaps every occurrence, so the count shifts if a name is
                                ' contained in a later name or contains XXX.
                                Do Until InStr(CopyColumnsLastPart, "XXX") = 0 And CopyColumnsActualPart <> CopyColumnsNewName
                                    ' Takes the next comma-separated name. The last name empties
                                    ' the remaining text and ends split mode for this row.
                                    If InStr(CopyColumnsActualPart, ",") > 0 Then
                                        CopyColumnsLastPart = Left(CopyColumnsActualPart, InStr(CopyColumnsActualPart, ",") - 1)
                                        CopyColumnsActualPart = Mid(CopyColumnsActualPart, InStr(CopyColumnsActualPart, ",") + 1)
                                    Else
                                        CopyColumnsLastPart = CopyColumnsActualPart
                                        CopyColumnsActualPart = String.Empty
                                        SplitCopyTableLastColumn = False
                                    End If
                                    FieldIndex = FieldIndex + 1
                                    SplitCopyTableDestination1 = Replace(SplitCopyTableDestination1, CopyColumnsLastPart, "XXX")
                                Loop
                            End If
                            ' Any failure while handling a field ends the copy of the table with
                            ' its message; the statement, built only in part, is not executed.
                            Try
                                ' FieldIndex is 0-based here, and both branches advance it.
                                ' After that, FieldIndex - 1 addresses the same field in
                                ' rs1.Fields, and FieldIndex addresses its entry in the 1-based
                                ' TypeAccess array.
                                If IsDBNull(rs1.Fields(FieldIndex).Value) Then
                                    Temp = "" 'field contains no value
                                    FieldIndex = FieldIndex + 1
                                Else
                                    ' Long binary values are not copied: Temp becomes the text 0,
                                    ' so the column receives '0'.
                                    If rs1.Fields(FieldIndex).Type = DataTypeEnum.adLongVarBinary Then
                                        Temp = 0
                                    Else
                                        Temp = NonNull(rs1.Fields(FieldIndex).Value)
                                        If Temp <> "" Then
                                            ' Values are inlined between single quotes, so a quote
                                            ' would end the literal. It is doubled. A comma
                                            ' becomes a dot in numbers only, whose text may
                                            ' carry the culture's decimal comma.
                                            Temp = Replace(Temp, "'", "''")
                                            ' Control character 18 becomes a space and NUL
                                            ' characters are dropped, so neither ends up inside
                                            ' the statement text.
                                            Temp = Replace(Temp, ChrW(18), " ")
                                            Temp = Replace(Temp, vbNullChar, "")
                                            If Not TypeOf rs1.Fields(FieldIndex).Value Is String Then Temp = Replace(Temp, ",", ".")
                                        End If
                                    End If
                                    FieldIndex = FieldIndex + 1
                                    ' With ChangeTimestamp2TextColumnFormat set, a value in a
                                    ' non-date column that DateTime.TryParse accepts under the
                                    ' current culture rewrites that column's entry in the shared
                                    ' TypeAccess array to 122 for this value; the column's own
                                    ' code is put back after the conversion, for the next row.
                                    Dim TypeOfColumn As String = TypeAccess(FieldIndex)
                                    If ChangeTimestamp2TextColumnFormat And (TypeAccess(FieldIndex) <> 121 And TypeAccess(FieldIndex) <> 122 And TypeAccess(FieldIndex) <> 123 And TypeAccess(FieldIndex) <> 124 And TypeAccess(FieldIndex) <> 7 And TypeAccess(FieldIndex) <> 135) Then
                                        Dim dateValue As DateTime
                                        If DateTime.TryParse(Temp, dateValue) Then
                                            TypeAccess(FieldIndex) = 122
                                            StoreDebugInfo("SUB:  CopyTableData_SQLServer - Valid date: ", Temp, "", "", "", "")
                                        Else
                                            StoreDebugInfo("SUB:  CopyTableData_SQLServer - Invalid date: ", Temp, "", "", "", "")
                                        End If
                                    End If
                                    ' The type code is passed as a Double, together with the
                                    ' source and target culture and format strings set up by
                                    ' DetermineDateTimeFormat.
                                    Temp = ConvDateFromSource2Targetformat(Temp, CDbl(TypeAccess(FieldIndex)), sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)
                                    ' Only a non-empty value without a space is reformatted below,
                                    ' so a value that holds date and time separated by a space
                                    ' keeps the text ConvDateFromSource2Targetformat returned.
                                    ' Slashes become dots before CDate parses the text under the
                                    ' current culture.
                                    If Len(Temp) > 0 And InStr(Temp, " ") = 0 Then
                                        ' Each date code has its own output format: 7, 121 and 124
                                        ' use dtFmt_7_121, 122 and 135 use dtFmt_122_135, 123 uses
                                        ' dtFmt_123, and 125 uses dtFmt_125. Other codes pass
                                        ' through unchanged. A value of 00:00:00 becomes today's
                                        ' date through DateRemoveGarbage before formatting, and
                                        ' text that CDate cannot read throws and ends the copy of
                                        ' the table.
                                        If TypeAccess(FieldIndex) = 7 Or TypeAccess(FieldIndex) = 121 Then
                                            'Datum klein (MySQL-Syntax geändert)
                                            Temp = Replace(Temp, "/", ".")
                                            Temp = DateRemoveGarbage(Temp)
                                            Temp = Format$(CDate(Temp), dtFmt_7_121)
                                        ElseIf TypeAccess(FieldIndex) = 122 Or TypeAccess(FieldIndex) = 135 Then
                                            'Datum groß (MySQL-Syntax geändert)
                                            Temp = Replace(Temp, "/", ".")
                                            Temp = DateRemoveGarbage(Temp)
                                            Temp = Format$(CDate(Temp), dtFmt_122_135)
                                        ElseIf TypeAccess(FieldIndex) = 123 Then
                                            'Datum klein
                                            Temp = Replace(Temp, "/", ".")
                                            Temp = DateRemoveGarbage(Temp)
                                            Temp = Format$(CDate(Temp), dtFmt_123)
                                        ElseIf TypeAccess(FieldIndex) = 124 Then
                                            'Datum groß
                                            Temp = Replace(Temp, "/", ".")
                                            Temp = DateRemoveGarbage(Temp)
                                            Temp = Format$(CDate(Temp), dtFmt_7_121)
                                        ElseIf TypeAccess(FieldIndex) = 125 Then
                                            'Datum groß
                                            Temp = Replace(Temp, "/", ".")
                                            Temp = DateRemoveGarbage(Temp)
                                            Temp = Format$(CDate(Temp), dtFmt_125)
                                        End If
                                    End If
                                    TypeAccess(FieldIndex) = TypeOfColumn
                                End If
                                ' Unless the Expression7 entry is selected, the current field name
                                ' is searched with InStr in each destination entry up to the first
                                ' empty one, so it also matches inside a longer name. A field with
                                ' no matching entry leaves TakeColumn False and is left out
                                ' of the INSERT.
                                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression7", cultureInfoDisplayItem.CultureInfo)
                                If frmDBConverter.cmbMappingName.Text <> msg Then
                                    For j As Int16 = 1 To UBound(SplitCopyTableDestination)
                                        If SplitCopyTableDestination(j) = String.Empty Then
                                            Exit For
                                        Else
                                            If InStr(SplitCopyTableDestination(j), rs1.Fields(FieldIndex - 1).Name) > 0 Then
                                                TakeColumn = True
                                                If InStr(SplitCopyTableDestination(j), ",") > 0 Then
                                                    Dim ColTemp As String = SplitCopyTableDestination(j)
                                                    ' i counts the names still to merge for a
                                                    ' destination entry that lists several source
                                                    ' fields. On the first match it is set to the number
                                                    ' of names: for 'a,b' the loop cuts the text to 'b'
                                                    ' and adds 1, then finds no comma and adds 1 again,
                                                    ' giving 2. Each later match lowers it by one.
                                                    If i = 0 Then
                                                        Do Until InStr(ColTemp, ",") = 0
                                                            ColTemp = Mid(ColTemp, InStr(ColTemp, ",") + 1)
                                                            i = i + 1
                                                            If InStr(ColTemp, ",") = 0 Then i = i + 1
                                                        Loop
                                                    Else
                                                        i = i - 1
                                                    End If
                                                    ' Marks that the current field belongs to such a
                                                    ' merged entry; a match on a single-name entry
                                                    ' clears the mark.
                                                    SplitCopyTableActualColumnStarted = True
                                                Else
                                                    SplitCopyTableActualColumnStarted = False
                                                End If
                                                Exit For
                                            Else
                                                TakeColumn = False
                                            End If
                                        End If
                                    Next j
                                End If
                                If TakeColumn Then
                                    ' For a merged entry of two names, the first field (i = 2)
                                    ' opens the column and a quoted value. The second field (i
                                    ' lowered to 1) appends a space and its value to the same
                                    ' literal, and the closing branch below then resets i. Traced
                                    ' with the values x and y, column [a] receives 'x y'.
                                    If Not SplitCopyTableActualColumnStarted Or i > 1 And SplitCopyTableActualColumnStarted Then
                                        ' In split mode the destination name is the mapped name
                                        ' just walked; otherwise the source field name is used.
                                        ' Both are quoted by SQLServerName with the form's
                                        ' checkboxes rather than the AllowSpecialChars and
                                        ' AllowSpaces values used when the table was created.
                                        If CopyColumnsLastPart <> "" Then
                                            SqlStrInsTable2 = SqlStrInsTable2 & SQLServerName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, CopyColumnsLastPart)
                                        Else
                                            SqlStrInsTable2 = SqlStrInsTable2 & SQLServerName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, rs1.Fields(FieldIndex - 1).Name)
                                        End If

                                        ' Every value except an empty date is written as a quoted
                                        ' literal, numbers and booleans included, and relies on
                                        ' SQL Server converting the string to the column type. A
                                        ' NULL or an empty date becomes an unquoted NULL and an empty
                                        ' adInteger becomes '0.
                                        If rs1.Fields(FieldIndex - 1).Type = DataTypeEnum.adBoolean And Not IsDBNull(rs1.Fields(FieldIndex - 1).Value) Then
                                            SqlStrInsTable3 = SqlStrInsTable3 & "'" & Temp.Trim
                                        ElseIf rs1.Fields(FieldIndex - 1).Type = DataTypeEnum.adDate Or IsDBNull(rs1.Fields(FieldIndex - 1).Value) And Not SplitCopyTableActualColumnStarted Then
                                            If Temp.Trim.Length > 0 Then
                                                SqlStrInsTable3 = SqlStrInsTable3 & "'" & Temp.Trim
                                            Else
                                                SqlStrInsTable3 = SqlStrInsTable3 & "NULL"
                                            End If
                                        ElseIf rs1.Fields(FieldIndex - 1).Type = DataTypeEnum.adInteger Then
                                            ' An integer whose text is empty but which was not
                                            ' caught as NULL above is written as '0 and closed
                                            ' like any quoted value, so the column receives 0.
                                            If Temp.Trim.Length = 0 Then
                                                SqlStrInsTable3 = SqlStrInsTable3 & "'0"
                                            Else
                                                SqlStrInsTable3 = SqlStrInsTable3 & "'" & Temp.Trim
                                            End If
                                        Else
                                            SqlStrInsTable3 = SqlStrInsTable3 & "'" & Temp.Trim
                                        End If
                                    ElseIf i > 0 And SplitCopyTableActualColumnStarted Then
                                        If rs1.Fields(FieldIndex - 1).Type = DataTypeEnum.adBoolean Then
                                            SqlStrInsTable3 = SqlStrInsTable3 & " " & Temp.Trim
                                        ElseIf rs1.Fields(FieldIndex - 1).Type = DataTypeEnum.adDate Then
                                            If Temp.Trim.Length > 0 Then
                                                SqlStrInsTable3 = SqlStrInsTable3 & " " & Temp.Trim
                                            Else
                                                SqlStrInsTable3 = SqlStrInsTable3 & "NULL"
                                            End If
                                        ElseIf rs1.Fields(FieldIndex - 1).Type = DataTypeEnum.adInteger Then
                                            If Temp.Trim.Length = 0 Then
                                                SqlStrInsTable3 = SqlStrInsTable3 & " 0"
                                            Else
                                                SqlStrInsTable3 = SqlStrInsTable3 & " " & Temp.Trim
                                            End If
                                        Else
                                            SqlStrInsTable3 = SqlStrInsTable3 & " " & Temp.Trim
                                        End If
                                    End If
                                    ' Read as i = 0 Or (i <= 1 And
                                    ' SplitCopyTableActualColumnStarted). Only this branch closes
                                    ' a value. It adds a comma while fields remain, and ")" once
                                    ' FieldIndex equals Fields.Count, i.e. after the last field.
                                    If i = 0 Or i <= 1 And SplitCopyTableActualColumnStarted Then
                                        i = 0
                                        If FieldIndex = rs1.Fields.Count Then
                                            SqlStrInsTable2 = SqlStrInsTable2 & ")"
                                            ' The closing step mirrors the opening: a value opened
                                            ' with a quote is closed with one, and a value written
                                            ' as NULL gets none.
                                            If rs1.Fields(FieldIndex - 1).Type = DataTypeEnum.adBoolean And Not IsDBNull(rs1.Fields(FieldIndex - 1).Value) Then
                                                SqlStrInsTable3 = SqlStrInsTable3 & "')"
                                            ElseIf rs1.Fields(FieldIndex - 1).Type = DataTypeEnum.adDate Or IsDBNull(rs1.Fields(FieldIndex - 1).Value) And Not SplitCopyTableActualColumnStarted Then
                                                If Temp.Trim.Length > 0 Then
                                                    SqlStrInsTable3 = SqlStrInsTable3 & "')"
                                                Else
                                                    SqlStrInsTable3 = SqlStrInsTable3 & ")"
                                                End If
                                            Else
                                                SqlStrInsTable3 = SqlStrInsTable3 & "')"
                                            End If
                                        Else
                                            SqlStrInsTable2 = SqlStrInsTable2 & ","
                                            If rs1.Fields(FieldIndex - 1).Type = DataTypeEnum.adBoolean And Not IsDBNull(rs1.Fields(FieldIndex - 1).Value) Then
                                                ' SQLaddString appends the separator in the same
                                                ' way; the quote is left off only where NULL was
                                                ' written.
                                                SqlStrInsTable3 = SQLaddString(SqlStrInsTable3, "',")
                                            ElseIf rs1.Fields(FieldIndex - 1).Type = DataTypeEnum.adDate Or IsDBNull(rs1.Fields(FieldIndex - 1).Value) And Not SplitCopyTableActualColumnStarted Then
                                                If Temp.Trim.Length > 0 Then
                                                    SqlStrInsTable3 = SQLaddString(SqlStrInsTable3, "',")
                                                Else
                                                    SqlStrInsTable3 = SQLaddString(SqlStrInsTable3, ",")
                                                End If
                                            Else
                                                SqlStrInsTable3 = SQLaddString(SqlStrInsTable3, "',")
                                            End If
                                        End If
                                    End If
                                End If

                                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message47", cultureInfoDisplayItem.CultureInfo)
                                With frmDBConverter
                                    ' The status line shows the 1-based position of the field just
                                    ' handled.
                                    .txtStatus.Text = .txtStatus.Text & "   " & FieldIndex & msg & vbCrLf
                                End With

                                ' In split mode only one field is handled per For Each pass. The
                                ' outer Do restarts the pass and the walk above picks the next
                                ' position, so values follow the order of CopyColumnsNewName, not
                                ' rs1.Fields. Fld is never read; fields are addressed by
                                ' FieldIndex.
                                If SplitCopyTableNewName <> CopyColumnsNewName And CopyColumnsNewName <> "" Then
                                    Exit For
                                End If
                            Catch ex2 As Exception
                                Throw
                            End Try
                        Next Fld   ' get next field in current record
                    Loop Until SplitCopyTableLastColumn = False

isnull:
                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message48", cultureInfoDisplayItem.CultureInfo)
                    With frmDBConverter
                        .txtStatus.Text = .txtStatus.Text & "SQL-String OK!" & vbCrLf & msg & vbCrLf
                    End With
                    ' A last field left out of the mapping leaves both lists open after a comma.
                    If Right(SqlStrInsTable2, 1) = "," Then SqlStrInsTable2 = Left(SqlStrInsTable2, SqlStrInsTable2.Length - 1) & ")"
                    If Right(SqlStrInsTable3, 1) = "," Then SqlStrInsTable3 = Left(SqlStrInsTable3, SqlStrInsTable3.Length - 1) & ")"
                    ' With columns a and b holding 1 and x, the statement reads 'Insert into
                    ' D.S.[T] ([a],[b]) values ('1','x');'.
                    SqlStrInsTable = SqlStrInsTable1 & SqlStrInsTable2 & SqlStrInsTable3 & ";"
                    ' Debug.WriteLine output appears only in builds that define DEBUG.
                    Debug.WriteLine(SqlStrInsTable)
                    If Not SimulateConversion Then
                        'Data are inserted in targetstructure
                        StoreDebugInfo("SUB:  CopyTableData_SQLServer - SQL: ", SqlStrInsTable, "", "", "", "")
                        ' The first row's statement is passed to is_identity_SQLServer_ON, and
                        ' cnn2.Execute runs it here only when that call returns False. Every later
                        ' row is executed directly. IdentityInsertTried is set only outside
                        ' simulation, so a dry run also skips the OFF call after the loop.
                        If Not IdentityInsertTried Then
                            InsertDone = is_identity_SQLServer_ON(cnn2, rs2, SqlStrInsTable, TableSQLServerName)
                            IdentityInsertTried = True
                        Else
                            InsertDone = False
                        End If
                        If Not InsertDone And IdentityInsertTried Then
                            rs2 = cnn2.Execute(SqlStrInsTable)
                            InsertDone = False
                        End If
                    Else
                        msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureInfoDisplayItem.CultureInfo)
                        StoreDebugInfo("SUB:  CopyTableData_SQLServer - Message   : ", msg & SqlStrInsTable, "", "", "", "")
                    End If
                    ' A stop request here returns before the IDENTITY_INSERT OFF call and before
                    ' the delete step.
                    If StopProcessing Then Exit Sub

                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message49", cultureInfoDisplayItem.CultureInfo)
                    With frmDBConverter
                        .txtStatus.Text = .txtStatus.Text & msg & vbCrLf
                    End With
                    ' Moves the source cursor on. y then counts the rows done plus one and feeds
                    ' the status-bar panel.
                    rs1.MoveNext()
                    y = y + 1
                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message50", cultureInfoDisplayItem.CultureInfo)
                    frmDBConverter.StatusBar1.Panels(2).Text = y & " " & msg
                    System.Windows.Forms.Application.DoEvents()
                    ' Without a valid licence flag the loop ends after the first row, because y is
                    ' 2 at that point. rs1 is then not at EOF unless the source held only one row.
                    If LicCheck = False And y = 2 Then Exit Do   ' If license = O.K. then No Restriction
                Loop Until rs1.EOF = True

                ' Calls is_identity_SQLServer_OFF once for the table, matching the single
                ' is_identity_SQLServer_ON call made with the first row.
                If IdentityInsertTried Then
                    InsertDone = is_identity_SQLServer_OFF(cnn2, rs2, TableSQLServerName)
                End If

                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message51", cultureInfoDisplayItem.CultureInfo)
                With frmDBConverter
                    .txtStatus.Text = .txtStatus.Text & msg & vbCrLf & vbCrLf & "Total : " & (y - 1) & " record copied." & vbCrLf
                End With
            End If

            ' The delete runs on cnn, the source connection, against the source table named in
            ' cmbAccessTables, named as its own SELECT names it. It is reached once every row was
            ' copied (not when the trial limit stopped the loop at one row), and when the source
            ' had no rows. A stop request or an exception returns before it; simulation only logs it.
            If frmDBConverter.optDataDelete.Checked And rs1.EOF Then
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message39", cultureInfoDisplayItem.CultureInfo)
                With frmDBConverter
                    .txtStatus.Text = .txtStatus.Text & msg & vbCrLf & "-------------" & vbCrLf
                End With
                ' The source SELECT text is reused with 'Select * from' swapped for 'Delete from'.
                ' Replace compares case-sensitively here, so the statement stays a SELECT unless
                ' that exact text appears in it.
                SqlStrInsTable4 = Replace(retrieveDataFromSourceTable("*", SchemaNameSource, frmDBConverter.cmbSrcDBtype.Text, frmDBConverter.cmbAccessTables.Text), "Select * from", "Delete from")
                If Not SimulateConversion Then
                    StoreDebugInfo("SUB:  CopyTableData_SQLServer - SQL: ", SqlStrInsTable4, "", "", "", "")
                    ' rs1 is reused for the delete's result; its EOF was read just before.
                    rs1 = cnn.Execute(SqlStrInsTable4)
                Else
                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureInfoDisplayItem.CultureInfo)
                    StoreDebugInfo("SUB:  CopyTableData_SQLServer - Message   : ", msg & SqlStrInsTable4, "", "", "", "")
                End If
                If StopProcessing Then Exit Sub
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message40", cultureInfoDisplayItem.CultureInfo)
                With frmDBConverter
                    .txtStatus.Text = .txtStatus.Text & msg & vbCrLf & "-------------" & vbCrLf
                End With
            End If

        Catch ex As Exception
            ' Any exception, including one rethrown from the field loop, ends the copy of this
            ' table and sets SimulateConversionSuccess to False. CopyTables_SQLServer then moves
            ' on to the next table.
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cultureInfoDisplayItem.CultureInfo)
            StoreDebugInfo("SUB:  CreateTable_SQLServer - Message   : ", msg, "", "", "", "")
            StoreDebugInfo("SUB:  CreateTable_SQLServer - Message   : ", ex.Message, "", "", "", "")
            If ShowErrorMsgboxes Then
                MsgBox(msg & ex.Message, MsgBoxStyle.Critical)
            End If
            SimulateConversionSuccess = False
        End Try

    End Sub

    ''' <summary>
    ''' Appends SqlFragm and returns the result. If the text is unchanged, which only an empty or
    ''' Nothing fragment can cause and which no caller in this module passes, it pumps the message
    ''' queue and halts at Stop in the debugger.
    ''' </summary>
    Private Function SQLaddString(ByVal SqlString As String, ByVal SqlFragm As String) As String
        Dim TempFragm As String = SqlString
        SqlString = SqlString & SqlFragm
        If TempFragm = SqlString Then
            System.Windows.Forms.Application.DoEvents()
            Stop
        End If
        Return SqlString
    End Function

    ''' <summary>
    ''' Maps a source type code to a SQL Server column type. Codes 200 and 202 read their length
    ''' from TypeAccessLength at the same 1-based index, so code 200 with length 80 gives
    ''' NVARCHAR(80). Codes 203 and 205, and any code not listed, give NTEXT, which
    ''' CreateTable_SQLServer may still turn into VARCHAR(255) for indexed columns. Codes 123 and
    ''' 125 become CHAR(50), so those values are stored as text.
    ''' </summary>
    Private Function SQLServerType(ByRef iTypeAccess As Short, ByVal TypeAccessIndex As Short) As String
        Select Case iTypeAccess
            Case 900 ' TypeSQLServer_INT
                SQLServerType = "INT"
            Case 17 ' TypeSQLServer_CHAR
                SQLServerType = "CHAR(255)"
            Case 2 ' TypeSQLServer_SMALLINT
                SQLServerType = "SMALLINT"
            Case 3 ' As Long'
                SQLServerType = "INT"
            Case 4 ' As Single
                SQLServerType = "FLOAT"
            Case 5 ' As Double
                SQLServerType = "FLOAT"
            Case 72 ' GUID, as its text {...}
                SQLServerType = "CHAR(38)"
            Case 131 ' As Double(19,4)
                SQLServerType = "FLOAT"
            Case 202 ' As String (50)
                SQLServerType = "VARCHAR(" & TypeAccessLength(TypeAccessIndex) & ")"
            Case 203 ' As  Memo (8000)
                SQLServerType = "NTEXT"
            Case 7 ' As DateTime
                SQLServerType = "DATETIME"
            Case 6 ' As Currency
                SQLServerType = "VARCHAR(255)"
            Case 11 ' As Boolean
                SQLServerType = "BIT"
            Case 200 ' As String (50)
                SQLServerType = "NVARCHAR(" & TypeAccessLength(TypeAccessIndex) & ")"
            Case 205 ' As Memo (8000)
                SQLServerType = "NTEXT"
            Case 121  ' date/time
                SQLServerType = "DATETIME"
            Case 122  ' date/time
                SQLServerType = "DATETIME"
            Case 123  ' date
                SQLServerType = "CHAR(50)"
            Case 124  ' time
                SQLServerType = "DATETIME"
            Case 125  ' Timestamp
                SQLServerType = "CHAR(50)"
            Case 135
                SQLServerType = "DATETIME"
            Case Else
                SQLServerType = "NTEXT"
        End Select
        Return SQLServerType
    End Function

    ''' <summary>
    ''' Gives 'NOT NULL' when TypeAccessNullable is True at the 1-based column index and 'default
    ''' NULL' otherwise, and shows the chosen text in an information box first.
    ''' </summary>
    Private Function FindNullable(ByRef NumOfEl As Short) As String
        'Find out if is "NOT NULL" or "default NULL"
        Dim NullableText As Object
        If TypeAccessNullable(NumOfEl) Then NullableText = "NOT NULL" Else NullableText = "default NULL"
        MsgBox(NullableText, MsgBoxStyle.Information)
        Return CStr(NullableText)
    End Function

    ''' <summary>
    ''' Turns a name into a bracket-quoted SQL Server identifier. Spaces, and the characters - ( ) :
    ''' ;, become underscores unless the flags allow them, and the listed reserved words get _c. One
    ''' outer bracket pair is dropped and any ] is doubled before new brackets go round the name.
    ''' Traced: date gives [date_c], Order Lines with spaces disallowed gives [Order_Lines], [x]
    ''' gives [x], and a]b gives [a]]b]. The return type is not declared, so the result is an
    ''' Object.
    ''' </summary>
    Private Function SQLServerName(AllowSpecialChars As Boolean, AllowSpaces As Boolean, ByVal tmp As Object)
        'Is Name Correct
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
        ' ReservedWords returns False for a listed word, so the suffix goes on those. The test
        ' sees the whole text before any brackets are removed, so [date] keeps its name.
        If Not ReservedWords(tmp) Then
            tmp = tmp & "_c"
        End If

        If Left(tmp, 1) = "[" Then
            tmp = Mid(tmp, 2)
        End If

        If Right(tmp, 1) = "]" Then
            tmp = Mid(tmp, 1, tmp.length - 1)
        End If

        ' Collapsing ]] first keeps a name that was quoted before unchanged: [a]]b] comes back as
        ' [a]]b] rather than gaining more brackets.
        tmp = Replace(Replace(tmp, "]]", "]"), "]", "]]")

        tmp = "[" & tmp & "]"

        Return tmp
    End Function

    ''' <summary>
    ''' Returns False when the lower-cased text equals one of the listed words, and True otherwise.
    ''' 'not null' can only match when spaces were kept, because SQLServerName has already replaced
    ''' them otherwise.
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

    ''' <summary>
    ''' Runs CREATE DATABASE with the name unquoted, then reconnects the destination to it. A blank
    ''' name returns False with no statement; a stop request returns False before the reconnect. In
    ''' simulation the statement is only logged and the connection stays as it is.
    ''' </summary>
    Public Function CreateDB_SQLServer(ByVal NewDBSQLServerName As String) As Boolean 'Version 3.0

        Dim cultureInfoDisplayItem As Object
        cultureInfoDisplayItem = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Dim SqlStrCreateDB As String
        Dim rs As Recordset = Nothing

        Try

            If Trim$(NewDBSQLServerName) <> "" Then

                ' The name goes in unquoted, so it must be a regular identifier for the server; a
                ' name containing a space makes the server raise an error, which the Catch
                ' handles.
                SqlStrCreateDB = "CREATE DATABASE " & NewDBSQLServerName
                If Not SimulateConversion Then
                    StoreDebugInfo("SUB:  CreateDB_SQLServer - SQL: ", SqlStrCreateDB, "", "", "", "")
                    rs = cnn2.Execute(SqlStrCreateDB)
                Else
                    msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureInfoDisplayItem.CultureInfo)
                    StoreDebugInfo("SUB:  CreateDB_SQLServer - Message   : ", msg & SqlStrCreateDB, "", "", "", "")
                End If

                If StopProcessing Then Exit Try

                '*************************************************
                'new code to refresh the ODBC-database-names
                CreateDB_SQLServer = True
                If SimulateConversion Then Exit Try
                ' Type, DSN and password are read before the disconnect handler runs and written
                ' back before the connect handler. The reconnect thus uses the same settings with
                ' the new database name, which the module reads from txtDatabaseDestination.
                Dim DestDBtype As String = frmDBConverter.cmbDestDBtype.Text
                Dim DestDSN As String = frmDBConverter.cmbDestDSN.Text
                Dim DestPwd As String = frmDBConverter.txtPasswordDestination.Text
                frmDBConverter.cmdDisconnectDestDB_Click(frmDBConverter.cmdDisconnectDestDB, New System.EventArgs)
                frmDBConverter.cmbDestDBtype.Text = DestDBtype
                frmDBConverter.cmbDestDSN.Text = DestDSN
                frmDBConverter.txtPasswordDestination.Text = DestPwd
                frmDBConverter.txtDatabaseDestination.Text = NewDBSQLServerName
                frmDBConverter.cmdConnectDestDB_Click(frmDBConverter.cmdConnectDestDB, New System.EventArgs)
                '*************************************************

            Else
                CreateDB_SQLServer = False
            End If

        Catch ex As Exception
            ' Any exception, from CREATE DATABASE or from the reconnect handlers, returns False
            ' and sets SimulateConversionSuccess to False, even after the database was created.
            CreateDB_SQLServer = False
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cultureInfoDisplayItem.CultureInfo)
            StoreDebugInfo("Function:  CreateDB_SQLServer - Message   : ", msg, "", "", "", "")
            StoreDebugInfo("Function:  CreateDB_SQLServer - Message   : ", ex.Message, "", "", "", "")
            If ShowErrorMsgboxes Then
                MsgBox(msg & ex.Message, MsgBoxStyle.Critical)
            End If
            SimulateConversionSuccess = False
        Finally
            ' Closes the recordset only if Execute returned one that is still open; rs stays
            ' Nothing under simulation and for a blank name.
            If Not IsNothing(rs) AndAlso rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
        End Try

    End Function

    ''' <summary>
    ''' Runs table creation and data copy for each entry of cmbAccessTables in order, by selecting
    ''' the entry so that both methods read its name from cmbAccessTables.Text. A table whose
    ''' creation returns False is skipped and the loop continues. Both methods catch their own
    ''' errors, so this Catch sees failures from selecting an entry or clearing the grids.
    ''' </summary>
    Public Sub CopyTables_SQLServer()

        Dim cultureInfoDisplayItem As Object
        cultureInfoDisplayItem = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Dim i As Short
        Try

            With frmDBConverter

                For i = 0 To .cmbAccessTables.Items.Count - 1

                    ' The For bound is fixed when the loop starts, so this re-check ends the loop
                    ' if the list has shrunk in the meantime.
                    If i > .cmbAccessTables.Items.Count - 1 Then Exit For

                    ' Without a valid licence flag only the first table is processed.
                    If LicCheck = False And i = 1 Then Exit For   ' If license = O.K. then No Restriction

                    ' Selecting the entry tells CreateTable_SQLServer and CopyTableData_SQLServer
                    ' which table to work on, because both read cmbAccessTables.Text.
                    .cmbAccessTables.SelectedIndex = i

                    If CreateTable_SQLServer() Then
                        CopyTableData_SQLServer()

                        ' Both grids are cleared only after a table was created and its data copy
                        ' ran.
                        ClearDataGrid(.gridData)
                        ClearDataGrid(.gridDataMySQL)
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Next i

            End With  'frmDBConverter

            Exit Sub

        Catch ex As Exception
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cultureInfoDisplayItem.CultureInfo)
            StoreDebugInfo("SUB:  CopyTables_SQLServer - Message   : ", msg, "", "", "", "")
            StoreDebugInfo("SUB:  CopyTables_SQLServer - Message   : ", ex.Message, "", "", "", "")
            If ShowErrorMsgboxes Then
                MsgBox(msg & ex.Message, MsgBoxStyle.Critical)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the row currently selected in gridData into the destination table as one INSERT. It
    ''' uses the same mapping, merge and date rules as CopyTableData_SQLServer, but reads the values
    ''' from the grid's DataTable and the types only from TypeAccess. Returns True when the
    ''' statement was run or logged, and False on a stop request or any exception.
    ''' </summary>
    Public Function CopyRow_SQLServer() As Boolean    'This is the growing List!!!

        Dim cultureInfoDisplayItem As Object
        cultureInfoDisplayItem = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Dim SqlStrInsTable1 As String
        Dim SqlStrInsTable2 As String
        Dim SqlStrInsTable3 As String
        Dim Temp As Object  'field content
        Dim j, FieldIndex As Integer
        Dim rs1 As Recordset = Nothing
        Dim InsertDone As Boolean = False
        Dim IdentityInsertTried As Boolean = False

        Dim dtFmt_7_121 As String = String.Empty
        Dim dtFmt_122_135 As String = String.Empty
        Dim dtFmt_125 As String = String.Empty
        Dim targetCulture As String = String.Empty
        Dim targetDTfmt As String = String.Empty
        Dim sourceDBtype As String = String.Empty
        Dim destDBtype As String = String.Empty
        Dim sourceCulture As String = String.Empty
        Dim sourceDTfmt As String = String.Empty
        Dim dtFmt_123 As String = String.Empty
        Dim SplitCopyTableLastColumn As Object = False
        Dim SplitCopyTableDestination1 As String = String.Empty
        Dim CopyColumnsLastPart As String = String.Empty
        Dim CopyColumnsActualPart As String = String.Empty

        Try
            sourceDBtype = frmDBConverter.cmbSrcDBtype.Text
            destDBtype = frmDBConverter.cmbDestDBtype.Text
            If frmDBConverter.cmbSrcDBtype.Text = "MS Access" Then
                sourceDBtype = "Access"
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "MS SQL Server" Then
                sourceDBtype = "SQLServer"
            End If
            If frmDBConverter.cmbDestDBtype.Text = "MS Access" Then
                destDBtype = "Access"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS SQL Server" Then
                destDBtype = "SQLServer"
            End If
            DetermineDateTimeFormat("DateTimeFormat_" & sourceDBtype, "DateTimeFormat_" & destDBtype, dtFmt_7_121, dtFmt_122_135, dtFmt_123, dtFmt_125, sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)

            FieldIndex = 0
            SqlStrInsTable2 = " ("
            SqlStrInsTable3 = " values ("

            Dim SplitCopyTableSource As String = String.Empty
            Dim TakeColumn As Boolean = False
            Dim SplitCopyTableActualColumnStarted As Boolean = False
            Dim i As Short = 0
            Dim SplitCopyTableDestination(MaxNoOfAttr) As String
            Dim SplitCopyColumnsPart(MaxNoOfAttr) As String
            Dim SplitCopyTableNewName As String = String.Empty
            Dim CopyColumnsNewName As String = String.Empty
            With frmDBConverter
                InitMappingVariables(SplitCopyTableDestination, SplitCopyColumnsPart, SplitCopyTableNewName, CopyColumnsNewName, .cmbAccessTables.Text, .cmbMySQLTables.Text, TakeColumn)
                ' The destination is cmbAccessTables.Text, or cmbMySQLTables.Text when the mapping
                ' names a column list. Unlike in CopyTableData_SQLServer, txtNewTableDestination
                ' is not consulted.
                TableSQLServerName = SQLServerName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, If(CopyColumnsNewName = "", frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text))
                SqlStrInsTable1 = "Insert into " & frmDBConverter.txtDatabaseDestination.Text & "." & SchemaNameDestination & "." & TableSQLServerName
                ' The grid's DataSource must be a DataTable, or this assignment throws and the
                ' method returns False.
                Dim dt As DataTable = .gridData.DataSource

                If SplitCopyTableNewName <> CopyColumnsNewName And CopyColumnsNewName <> "" Then
                    SplitCopyTableLastColumn = True
                    TakeColumn = True
                    SplitCopyTableDestination1 = CopyColumnsNewName
                End If

                ' j walks the grid columns in order, and outside split mode FieldIndex follows it
                ' 1-based into TypeAccess, so the grid columns must line up with the TypeAccess
                ' entries.
                For j = 0 To dt.Columns.Count - 1
                    ' CurrentRowIndex is used directly as the row index in the DataTable and is
                    ' read again for every column.
                    Dim dr As DataRow = dt.Rows(.gridData.CurrentRowIndex)
                    Dim dataColumns As DataColumn = dt.Columns.Item(j)
                    ' ToString turns DBNull into an empty string, so the IsDBNull test below
                    ' looks at the cell itself.
                    Temp = dr.Item(dataColumns, DataRowVersion.Current).ToString()

                    If CBool(SplitCopyTableLastColumn) Then
                        CopyColumnsLastPart = SplitCopyTableDestination1
                        CopyColumnsActualPart = SplitCopyTableDestination1
                        FieldIndex = -1
                        ' Same walk as in CopyTableData_SQLServer: for "a,b,c" successive columns
                        ' resolve to positions 0, 1 and 2. Here j still selects the grid value,
                        ' while FieldIndex selects the type and CopyColumnsLastPart the name.
                        Do Until InStr(CopyColumnsLastPart, "XXX") = 0 And CopyColumnsActualPart <> CopyColumnsNewName
                            If InStr(CopyColumnsActualPart, ",") > 0 Then
                                CopyColumnsLastPart = Left(CopyColumnsActualPart, InStr(CopyColumnsActualPart, ",") - 1)
                                CopyColumnsActualPart = Mid(CopyColumnsActualPart, InStr(CopyColumnsActualPart, ",") + 1)
                            Else
                                CopyColumnsLastPart = CopyColumnsActualPart
                                CopyColumnsActualPart = String.Empty
                                SplitCopyTableLastColumn = False
                            End If
                            FieldIndex = FieldIndex + 1
                            SplitCopyTableDestination1 = Replace(SplitCopyTableDestination1, CopyColumnsLastPart, "XXX")
                        Loop
                    End If
                    Try
                        If IsDBNull(dr.Item(dataColumns, DataRowVersion.Current)) Then
                            Temp = "" 'field contains no value
                            FieldIndex = FieldIndex + 1
                        Else
                            Temp = NonNull(Temp)
                            If Temp <> "" Then
                                Temp = Replace(Temp, "'", "''")
                                Temp = Replace(Temp, ChrW(18), " ")
                                Temp = Replace(Temp, vbNullChar, "")
                                ' Only columns coded as single, double, currency or numeric have a
                                ' comma turned into a dot. The test reads TypeAccess at FieldIndex
                                ' + 1 because FieldIndex has not been advanced yet.
                                If TypeAccess(FieldIndex + 1) = DataTypeEnum.adSingle Or TypeAccess(FieldIndex + 1) = DataTypeEnum.adDouble Or TypeAccess(FieldIndex + 1) = DataTypeEnum.adCurrency Or TypeAccess(FieldIndex + 1) = DataTypeEnum.adNumeric Then Temp = Replace(Temp, ",", ".")
                            End If
                            FieldIndex = FieldIndex + 1
                            ' The column keeps its own type: a value taken as a date below is converted as one.
                            Dim TypeOfColumn As String = TypeAccess(FieldIndex)
                            If ChangeTimestamp2TextColumnFormat And (TypeAccess(FieldIndex) <> 121 And TypeAccess(FieldIndex) <> 122 And TypeAccess(FieldIndex) <> 123 And TypeAccess(FieldIndex) <> 124 And TypeAccess(FieldIndex) <> 7 And TypeAccess(FieldIndex) <> 135) Then
                                Dim dateValue As Date
                                If DateTime.TryParse(Convert.ToString(Temp), dateValue) Then
                                    TypeAccess(FieldIndex) = 122
                                    StoreDebugInfo("SUB:  CopyRowData_SQLServer - Valid date: ", Temp, "", "", "", "")
                                Else
                                    StoreDebugInfo("SUB:  CopyRowData_SQLServer - Invalid date: ", Temp, "", "", "", "")
                                End If
                            End If
                            ' Same date handling as in CopyTableData_SQLServer. Temp is an Object
                            ' here, and CDate and Format$ work on its text.
                            Temp = ConvDateFromSource2Targetformat(Temp, CDbl(TypeAccess(FieldIndex)), sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)
                            If Len(Temp) > 0 And InStr(Temp, " ") = 0 Then
                                If TypeAccess(FieldIndex) = 7 Or TypeAccess(FieldIndex) = 121 Then
                                    'Datum klein (MySQL-Syntax geändert)
                                    Temp = Replace(Temp, "/", ".")
                                    Temp = DateRemoveGarbage(Temp)
                                    Temp = Format$(CDate(Temp), dtFmt_7_121)
                                ElseIf TypeAccess(FieldIndex) = 122 Or TypeAccess(FieldIndex) = 135 Then
                                    'Datum groß (MySQL-Syntax geändert)
                                    Temp = Replace(Temp, "/", ".")
                                    Temp = DateRemoveGarbage(Temp)
                                    Temp = Format$(CDate(Temp), dtFmt_122_135)
                                ElseIf TypeAccess(FieldIndex) = 123 Then
                                    'Datum klein
                                    Temp = Replace(Temp, "/", ".")
                                    Temp = DateRemoveGarbage(Temp)
                                    Temp = Format$(CDate(Temp), dtFmt_123)
                                ElseIf TypeAccess(FieldIndex) = 124 Then
                                    'Datum groß
                                    Temp = Replace(Temp, "/", ".")
                                    Temp = DateRemoveGarbage(Temp)
                                    Temp = Format$(CDate(Temp), dtFmt_7_121)
                                ElseIf TypeAccess(FieldIndex) = 125 Then
                                    'Datum groß
                                    Temp = Replace(Temp, "/", ".")
                                    Temp = DateRemoveGarbage(Temp)
                                    Temp = Format$(CDate(Temp), dtFmt_125)
                                End If
                            End If
                            TypeAccess(FieldIndex) = TypeOfColumn
                        End If
                        msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression7", cultureInfoDisplayItem.CultureInfo)
                        If .cmbMappingName.Text <> msg Then
                            For k As Int16 = 1 To UBound(SplitCopyTableDestination)
                                If SplitCopyTableDestination(k) = String.Empty Then
                                    Exit For
                                Else
                                    ' The grid column name is matched as a substring of each
                                    ' mapping entry, as in the table copy, so it also matches
                                    ' inside longer names.
                                    If InStr(SplitCopyTableDestination(k), dataColumns.ColumnName) > 0 Then
                                        TakeColumn = True
                                        If InStr(SplitCopyTableDestination(k), ",") > 0 Then
                                            Dim ColTemp As String = SplitCopyTableDestination(k)
                                            If i = 0 Then
                                                Do Until InStr(ColTemp, ",") = 0
                                                    ColTemp = Mid(ColTemp, InStr(ColTemp, ",") + 1)
                                                    i = i + 1
                                                    If InStr(ColTemp, ",") = 0 Then i = i + 1
                                                Loop
                                            Else
                                                i = i - 1
                                            End If
                                            SplitCopyTableActualColumnStarted = True
                                        Else
                                            SplitCopyTableActualColumnStarted = False
                                        End If
                                        Exit For
                                    Else
                                        TakeColumn = False
                                    End If
                                End If
                            Next k
                        End If
                        ' Values are written according to the TypeAccess code. Code 11 with a
                        ' value gets a quoted literal, 7 and 122 write NULL when their text is
                        ' empty, and a NULL cell writes NULL unless it continues a merged entry.
                        ' Other empty values become ''; unlike the table copy there is no '0
                        ' default for integers.
                        If TakeColumn Then
                            If Not SplitCopyTableActualColumnStarted Or i > 1 And SplitCopyTableActualColumnStarted Then
                                If CopyColumnsLastPart <> "" Then
                                    ' Here the module-level AllowSpecialChars and AllowSpaces are
                                    ' passed, while the table name above was quoted with the
                                    ' form's checkboxes.
                                    SqlStrInsTable2 = SqlStrInsTable2 & SQLServerName(AllowSpecialChars, AllowSpaces, CopyColumnsLastPart)
                                Else
                                    SqlStrInsTable2 = SqlStrInsTable2 & SQLServerName(AllowSpecialChars, AllowSpaces, dt.Columns.Item(j).ColumnName)
                                End If
                                If TypeAccess(FieldIndex) = 11 And Not IsDBNull(dr.Item(dataColumns, DataRowVersion.Current)) Then
                                    SqlStrInsTable3 = SqlStrInsTable3 & "'" & Temp.Trim
                                ElseIf TypeAccess(FieldIndex) = 7 Or TypeAccess(FieldIndex) = 122 Or IsDBNull(dr.Item(dataColumns, DataRowVersion.Current)) And Not SplitCopyTableActualColumnStarted Then
                                    If Temp.Trim.Length > 0 Then
                                        SqlStrInsTable3 = SqlStrInsTable3 & "'" & Temp.Trim
                                    Else
                                        SqlStrInsTable3 = SqlStrInsTable3 & "NULL"
                                    End If
                                Else
                                    SqlStrInsTable3 = SqlStrInsTable3 & "'" & Temp.Trim
                                End If

                            ElseIf i > 0 And SplitCopyTableActualColumnStarted Then
                                If TypeAccess(FieldIndex) = 11 Then
                                    SqlStrInsTable3 = SqlStrInsTable3 & " " & Temp.Trim
                                ElseIf TypeAccess(FieldIndex) = 7 Or TypeAccess(FieldIndex) = 122 Then
                                    If Temp.Trim.Length > 0 Then
                                        SqlStrInsTable3 = SqlStrInsTable3 & " " & Temp.Trim
                                    Else
                                        SqlStrInsTable3 = SqlStrInsTable3 & "NULL"
                                    End If
                                Else
                                    SqlStrInsTable3 = SqlStrInsTable3 & " " & Temp.Trim
                                End If
                            End If
                            If i = 0 Or i <= 1 And SplitCopyTableActualColumnStarted Then
                                i = 0
                                ' The list is closed when FieldIndex reaches the column count,
                                ' which outside split mode is after the last grid column.
                                If FieldIndex = dt.Columns.Count Then
                                    ' The column name always ends in ] from SQLServerName.
                                    ' Dropping that bracket and appending '])' or '],' puts it
                                    ' back, so the net effect is a plain ')' or ','.
                                    If Right(SqlStrInsTable2, 1) = "]" Then SqlStrInsTable2 = Mid(SqlStrInsTable2, 1, SqlStrInsTable2.Length - 1)
                                    SqlStrInsTable2 = SqlStrInsTable2 & "])"
                                    If TypeAccess(FieldIndex) = 11 And Not IsDBNull(dr.Item(dataColumns, DataRowVersion.Current)) Then
                                        SqlStrInsTable3 = SqlStrInsTable3 & "')"
                                    ElseIf TypeAccess(FieldIndex) = 7 Or TypeAccess(FieldIndex) = 122 Or IsDBNull(dr.Item(dataColumns, DataRowVersion.Current)) And Not SplitCopyTableActualColumnStarted Then
                                        If Temp.Trim.Length > 0 Then
                                            SqlStrInsTable3 = SqlStrInsTable3 & "')"
                                        Else
                                            SqlStrInsTable3 = SqlStrInsTable3 & ")"
                                        End If
                                    Else
                                        SqlStrInsTable3 = SqlStrInsTable3 & "')"
                                    End If
                                Else
                                    If Right(SqlStrInsTable2, 1) = "]" Then SqlStrInsTable2 = Mid(SqlStrInsTable2, 1, SqlStrInsTable2.Length - 1)
                                    SqlStrInsTable2 = SqlStrInsTable2 & "],"
                                    If TypeAccess(FieldIndex) = 11 And Not IsDBNull(dr.Item(dataColumns, DataRowVersion.Current)) Then
                                        SqlStrInsTable3 = SQLaddString(SqlStrInsTable3, "',")
                                    ElseIf TypeAccess(FieldIndex) = 7 Or TypeAccess(FieldIndex) = 122 Or IsDBNull(dr.Item(dataColumns, DataRowVersion.Current)) And Not SplitCopyTableActualColumnStarted Then
                                        If Temp.Trim.Length > 0 Then
                                            SqlStrInsTable3 = SQLaddString(SqlStrInsTable3, "',")
                                        Else
                                            SqlStrInsTable3 = SQLaddString(SqlStrInsTable3, ",")
                                        End If
                                    Else
                                        SqlStrInsTable3 = SQLaddString(SqlStrInsTable3, "',")
                                    End If
                                End If
                            End If
                        End If
                    Catch ex2 As Exception
                        Throw
                    End Try
                Next
            End With  'frmDBConverter

            ' The lists are left open only when the last column was not taken by the mapping; the
            ' trailing comma is replaced by the closing parenthesis.
            If Right(SqlStrInsTable2, 1) = "," Then
                SqlStrInsTable2 = Left(SqlStrInsTable2, SqlStrInsTable2.Length - 1)
                SqlStrInsTable2 = SqlStrInsTable2 & ")"
            End If
            If Right(SqlStrInsTable3, 1) = "," Then
                SqlStrInsTable3 = Left(SqlStrInsTable3, SqlStrInsTable3.Length - 1)
                SqlStrInsTable3 = SqlStrInsTable3 & ")"
            End If

            SqlStrInsTable1 = SqlStrInsTable1 & SqlStrInsTable2 & SqlStrInsTable3 & ";"
            Debug.WriteLine(SqlStrInsTable1)
            If Not SimulateConversion Then
                'Databases are inserted in MSSQLServer
                StoreDebugInfo("SUB:  CopyRow_SQLServer - SQL: ", SqlStrInsTable1, "", "", "", "")
                ' IdentityInsertTried starts False on each call. Each row is therefore passed to
                ' is_identity_SQLServer_ON and runs here only if that call returns False. The
                ' IDENTITY_INSERT that call may switch on is switched off again, as after a table.
                If Not IdentityInsertTried Then
                    InsertDone = is_identity_SQLServer_ON(cnn2, rs1, SqlStrInsTable1, TableSQLServerName)
                    IdentityInsertTried = True
                Else
                    InsertDone = False
                End If
                If Not InsertDone And IdentityInsertTried Then
                    rs1 = cnn2.Execute(SqlStrInsTable1)
                    InsertDone = False
                End If
                InsertDone = is_identity_SQLServer_OFF(cnn2, rs1, TableSQLServerName)
            Else
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureInfoDisplayItem.CultureInfo)
                StoreDebugInfo("SUB:  CopyRow_SQLServer - Message   : ", msg & SqlStrInsTable1, "", "", "", "")
            End If
            'Acces-data saved in MSSQLServer
            If StopProcessing Then GoTo Exit_Function

            ' Reached only without a stop request. A stop request jumps to Exit_Function and
            ' returns False even though the row was already inserted or logged.
            Return True

        Catch ex As Exception
            ' Any exception sets SimulateConversionSuccess to False, and the method returns False
            ' through the code after End Try.
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", cultureInfoDisplayItem.CultureInfo)
            StoreDebugInfo("Function:  CopyRow_SQLServer - Message   : ", msg, "", "", "", "")
            StoreDebugInfo("Function:  CopyRow_SQLServer - Message   : ", ex.Message, "", "", "", "")
            If ShowErrorMsgboxes Then
                MsgBox(msg & ex.Message, MsgBoxStyle.Critical)
            End If
            SimulateConversionSuccess = False
        End Try

Exit_Function:

        Return False

    End Function

    ''' <summary>
    ''' Replaces two time-only texts before CDate reads them: 00:00:00 becomes today's date as text,
    ''' and 00:00:01 becomes the fixed date literal shown, as text. Anything else is returned
    ''' unchanged. The parameter and the result are untyped, so both are Object.
    ''' </summary>
    Private Function DateRemoveGarbage(ByVal k)

        If k = "00:00:00" Then
            DateRemoveGarbage = CStr(Today)
        ElseIf k = "00:00:01" Then
            DateRemoveGarbage = CStr(#1/1/1990 12:00:01 AM#)
        Else
            DateRemoveGarbage = k
        End If

    End Function

End Module
