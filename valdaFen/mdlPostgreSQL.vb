''' <summary>
''' Reads a PostgreSQL source table through ADO and turns it into the data the converter uses: table
''' names, column names with type codes and sizes, index definitions and a grid preview.
''' GetDBTables_PostgreSQL connects and collects the table names of one schema. For a chosen table,
''' MakeFieldList_PostgreSQL fills the column list box and parallel type and length arrays,
''' MakeIndexList_PostgreSQL builds index strings in TypePostgreSQLIndex, and LoadData_PostgreSQL
''' fills the preview grid. The column step should run before LoadData_PostgreSQL, because its
''' column-count label reads the list box that step fills. Type codes are ADO DataTypeEnum values,
''' plus 121 to 125 for detected date formats and 900 for identity columns, which
''' FieldTypeName_PostgreSQL turns into display names.
''' </summary>
Module mdlPostgreSQL

    ''' <summary>
    ''' Connection settings for the PostgreSQL source: database name, server, user name and
    ''' password.
    ''' </summary>
    Public DBNamePostgreSQL As String
    Public ServerPostgreSQL As String
    Public UserNamePostgreSQL As String
    Public PasswordPostgreSQL As String
    ''' <summary>
    ''' Shared ADO connection for the PostgreSQL source.
    ''' </summary>
    Public cnnPostgreSQL As ADODB.Connection
    Dim rs As ADODB.Recordset
    ''' <summary>
    ''' Per-column arrays of the shape MakeFieldList_PostgreSQL fills through its ByRef parameters
    ''' of the same names: slot n describes the n-th column of the table, and slot 0 is a
    ''' placeholder. Type codes are stored as strings.
    ''' </summary>
    Public TypePostgreSQL() As String
    Public TypePostgreSQLNullable() As String
    Public TypePostgreSQLLength() As Integer
    ''' <summary>
    ''' One "INDEX name (columns);" string per index of the current table, from slot 1 on, built by
    ''' MakeIndexList_PostgreSQL.
    ''' </summary>
    Public TypePostgreSQLIndex() As String

    ''' <summary>
    ''' Startup function to retrieve and process data and information when starting a conversion process
    ''' </summary>
    ''' <param name="cnn">Database connection</param>
    ''' <param name="cmbSrcDBtype">Combobox containing available DB types</param>
    ''' <param name="cmbSrcTables">Combobox used to store the tables contents of the selected database type</param>
    ''' <param name="lstSrcTable">Listbox used to store the columns contents of the selected table</param>
    ''' <param name="TypePostgreSQL">String containing information</param>
    ''' <param name="TypePostgreSQLLength">Integer containing information</param>
    ''' <param name="TypePostgreSQLNullable">String containing information</param>
    Public Sub MakeFieldList_PostgreSQL(ByRef cnn As ADODB.Connection, ByVal cmbSrcDBtype As ComboBox, ByVal cmbSrcTables As ComboBox, _
                                        ByVal lstSrcTable As ListBox, ByRef TypePostgreSQL() As String, ByRef TypePostgreSQLLength() As Integer, ByRef TypePostgreSQLNullable() As String, _
                                        ByVal SchemaName As String)
        Dim sFld As String = String.Empty
        Dim sSql As String
        Dim found As Boolean
        Try
            ' An empty table selection leaves the list box and the arrays untouched.
            If cmbSrcTables.Text = "" Then Exit Sub
            ' Tables whose names begin with "MSys" are skipped without any query.
            If Left(cmbSrcTables.Text, 4) = "MSys" Then
            Else
                Cursor.Current = Cursors.WaitCursor

                Dim i% = 0
                ' Items are removed from the last index down, so each RemoveAt leaves the indices
                ' still to be removed unchanged.
                i = lstSrcTable.Items.Count - 1
                Do Until i = -1
                    lstSrcTable.Items.RemoveAt(i)
                    i -= 1
                Loop

                ' rs1 is the recordset shared with the other methods, and it is bound to the
                ' caller's connection before opening.
                rs1 = New ADODB.Recordset
                rs1.ActiveConnection = cnn

                ' The whole table is read because both the column metadata and, for date columns,
                ' the sample values come from this one recordset. The schema name is prefixed, and
                ' the table name passes through AddTableBrackets for the selected source type.
                sSql = "SELECT * FROM " & SchemaName & "." & AddTableBrackets(cmbSrcDBtype.Text, cmbSrcTables.Text) & ";"
                StoreDebugInfo("SUB:  MakeFieldList_PostgreSQL - SQL: ", sSql)
                rs1.Open(sSql)

                ' The arrays shrink to one slot, so column entries start at index 1 on every call.
                ' The ByRef parameters shadow the module arrays of the same names, so the caller's
                ' arrays are the ones resized.
                ReDim Preserve TypePostgreSQL(0)
                ReDim Preserve TypePostgreSQLLength(0)
                ReDim Preserve TypePostgreSQLNullable(0)

                Dim fld As ADODB.Field
                With rs1
                    For Each fld In .Fields
                        sFld = fld.Name
                        lstSrcTable.Items.Add(fld.Name)

                        ' Each column grows all three arrays by one, which keeps them aligned with
                        ' the list box: list index k matches array slot k + 1.
                        ReDim Preserve TypePostgreSQL(UBound(TypePostgreSQL) + 1)
                        ReDim Preserve TypePostgreSQLLength(UBound(TypePostgreSQLLength) + 1)
                        ReDim Preserve TypePostgreSQLNullable(UBound(TypePostgreSQLNullable) + 1)

                        Dim i2 As Integer
                        ' Only date columns get their format guessed from the data.
                        If fld.Type = ADODB.DataTypeEnum.adDate Then
                            ' An empty table gives no sample value, so the ADO type and defined
                            ' size are stored as they are.
                            If rs1.EOF Then
                                TypePostgreSQL(UBound(TypePostgreSQL)) = CStr(fld.Type)
                                TypePostgreSQLLength(UBound(TypePostgreSQLLength)) = fld.DefinedSize
                            Else
                                found = False
                                ' The scan restarts at the first row for every date column,
                                ' because an earlier date column may have left the recordset
                                ' further on.
                                rs1.MoveFirst()
                                ' The loop runs at most RecordCount times and also stops at EOF.
                                For i2 = 1 To rs1.RecordCount
                                    If rs1.EOF Then Exit For
                                    ' Null values give no format evidence, so the scan moves to
                                    ' the next row. If every row is null, found stays False and
                                    ' the column falls through to the identity check below.
                                    If IsDBNull(fld.Value) Then
                                        rs1.MoveNext()
                                    ElseIf FormatDateTime(CDate(rs1.Fields(sFld).Value), DateFormat.LongTime) = rs1.Fields(sFld).Value Then
                                        TypePostgreSQL(UBound(TypePostgreSQL)) = CStr(123)
                                        TypePostgreSQLLength(UBound(TypePostgreSQLLength)) = 0
                                        found = True
                                        Exit For
                                    ElseIf FormatDateTime(CDate(rs1.Fields(sFld).Value), DateFormat.GeneralDate) = rs1.Fields(sFld).Value Then
                                        TypePostgreSQL(UBound(TypePostgreSQL)) = CStr(122)
                                        TypePostgreSQLLength(UBound(TypePostgreSQLLength)) = 0
                                        found = True
                                        Exit For
                                    ElseIf FormatDateTime(CDate(rs1.Fields(sFld).Value), DateFormat.ShortDate) = rs1.Fields(sFld).Value Then
                                        TypePostgreSQL(UBound(TypePostgreSQL)) = CStr(121)
                                        TypePostgreSQLLength(UBound(TypePostgreSQLLength)) = 0
                                        found = True
                                        Exit For
                                    ElseIf FormatDateTime(CDate(rs1.Fields(sFld).Value), DateFormat.LongDate) = rs1.Fields(sFld).Value Then
                                        TypePostgreSQL(UBound(TypePostgreSQL)) = CStr(124)
                                        TypePostgreSQLLength(UBound(TypePostgreSQLLength)) = 0
                                        found = True
                                        Exit For
                                    ElseIf FormatDateTime(CDate(rs1.Fields(sFld).Value), DateFormat.ShortTime) = rs1.Fields(sFld).Value Then
                                        TypePostgreSQL(UBound(TypePostgreSQL)) = CStr(125)
                                        TypePostgreSQLLength(UBound(TypePostgreSQLLength)) = 0
                                        found = True
                                        Exit For
                                    Else
                                        ' A non-null value matching no format keeps the ADO type
                                        ' and size. found then skips the identity check below.
                                        TypePostgreSQL(UBound(TypePostgreSQL)) = CStr(fld.Type)
                                        TypePostgreSQLLength(UBound(TypePostgreSQLLength)) = fld.DefinedSize
                                        found = True
                                        Exit For
                                    End If
                                Next i2
                            End If

                            ' This is reached when no non-null value decided the type. An identity
                            ' column is then marked 900, which FieldTypeName_PostgreSQL reports as
                            ' "Long Integer"; any other column keeps its ADO type.
                            If Not found Then
                                If Check4AutoNumberColType_PostgreSQL(cnn, cmbSrcTables.Text, sFld) Then
                                    TypePostgreSQL(UBound(TypePostgreSQL)) = "900"
                                Else
                                    TypePostgreSQL(UBound(TypePostgreSQL)) = CStr(fld.Type)
                                End If
                                TypePostgreSQLLength(UBound(TypePostgreSQLLength)) = fld.DefinedSize
                            End If
                        Else
                            ' Non-date columns: identity columns get code 900 and others keep the
                            ' ADO type number, while the length is the ADO defined size. Each
                            ' column costs one identity query.
                            If Check4AutoNumberColType_PostgreSQL(cnn, cmbSrcTables.Text, sFld) Then
                                TypePostgreSQL(UBound(TypePostgreSQL)) = "900"
                            Else
                                TypePostgreSQL(UBound(TypePostgreSQL)) = CStr(fld.Type)
                            End If
                            TypePostgreSQLLength(UBound(TypePostgreSQLLength)) = fld.DefinedSize
                        End If
                    Next
                End With

                Cursor.Current = Cursors.Arrow

                ' The recordset is closed and released here. On error, the Catch block does the
                ' same if it is still open.
                rs1.Close()
                rs1 = Nothing
            End If

            ' Lets pending window messages run so the list box repaints.
            Application.DoEvents()
        Catch ex As Exception
            ' Errors are only logged, and the list and arrays keep whatever was written before the
            ' failure.
            StoreDebugInfo("SUB:  MakeFieldList_PostgreSQL - Message   : ", ex.Message)

            If rs1 IsNot Nothing Then
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    rs1.Close()
                End If
                rs1 = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Startup function to retrieve and process data and information when starting a conversion process
    ''' </summary>
    ''' <param name="cnn">Database connection</param>
    ''' <param name="cmbSrcDBtype">Combobox containing available DB types</param>
    ''' <param name="txtSrcDBName">Textbox containing the name of the database</param>
    ''' <param name="cmbSrcTables">Combobox used to store the tables contents of the selected database type</param>
    Public Sub MakeIndexList_PostgreSQL(ByRef cnn As ADODB.Connection, _
                                           ByVal cmbSrcDBtype As ComboBox, _
                                           ByVal txtSrcDBName As TextBox, _
                                           ByVal cmbSrcTables As ComboBox)
        Dim LoopCount As Short = 0
        Dim IdxName As String = String.Empty
        Dim FldName As String = String.Empty
        Dim IdxCount% = 0
        ' Everything past slot 0 is dropped, so each index gets its own entry from slot 1 on. This
        ' runs before the empty-selection exits, so those exits also leave the array at one slot.
        ReDim Preserve TypePostgreSQLIndex(0)

        Try
            If cmbSrcTables.Text Is Nothing Then Exit Sub
            If cmbSrcTables.Text = "" Then Exit Sub
            If Left(cmbSrcTables.Text, 4) = "MSys" Then
            Else
                Cursor.Current = Cursors.WaitCursor

                rs1 = New ADODB.Recordset
                rs1.ActiveConnection = cnn

                ' pg_indexes is filtered by table name only, with single quotes doubled (O'Hara
                ' becomes 'O''Hara'), so same-named tables in any schema contribute rows. When no
                ' rows come back, the index-creation checkbox on frmDBConverter is cleared.
                Dim sSql As String = "SELECT * FROM pg_indexes WHERE tablename = '" & Replace(cmbSrcTables.Text, "'", "''") & "';"
                StoreDebugInfo("SUB:  MakeIndexList_PostgreSQL - SQL: ", sSql)
                rs1.Open(sSql)

                If rs1.RecordCount > 0 Then
                    Dim idxDefinition As String = String.Empty
                    With rs1
                        ' Each pass handles one row of pg_indexes. It reads the current row's
                        ' index, then advances the recordset, and the loop leaves at EOF.
                        Do
                            ' A new index name first closes the previous entry by turning its
                            ' trailing comma into ");", then opens a new slot. At the first row,
                            ' the check looks at slot 0.
                            If Not (.Fields("indexname").Value = IdxName) Then
                                If Right(TypePostgreSQLIndex(UBound(TypePostgreSQLIndex)), 1) = "," Then
                                    TypePostgreSQLIndex(UBound(TypePostgreSQLIndex)) = Left(TypePostgreSQLIndex(UBound(TypePostgreSQLIndex)), Len(TypePostgreSQLIndex(UBound(TypePostgreSQLIndex))) - 1) & ");"
                                End If
                                ReDim Preserve TypePostgreSQLIndex(UBound(TypePostgreSQLIndex) + 1)
                            End If
                            If Not (.Fields("indexname").Value = IdxName) Then
                                ' The new slot starts as "INDEX name (".
                                TypePostgreSQLIndex(UBound(TypePostgreSQLIndex)) = "INDEX " & .Fields("indexname").Value & " ("
                            End If
                            idxDefinition = .Fields("indexdef").Value
                            ' Keeps the column list between the first ( and the next ), without
                            ' quotes. Example: CREATE INDEX ix ON public.t USING btree ("Name", id)
                            ' gives Name, id.
                            idxDefinition = Mid(idxDefinition, InStr(idxDefinition, "(") + 1)
                            idxDefinition = Replace(Mid(idxDefinition, 1, InStr(idxDefinition, ")") - 1), Chr(34), "")
                            ' Traced: indexname ix_t with indexdef CREATE INDEX ix_t ON public.t
                            ' USING btree (a, b) leaves "INDEX ix_t (a, b," after this row and the
                            ' comma below. The close-out step then turns it into "INDEX ix_t (a,
                            ' b);".
                            TypePostgreSQLIndex(UBound(TypePostgreSQLIndex)) &= idxDefinition
                            ' Remembering the name lets a following row with the same name append
                            ' its columns to the same entry instead of opening a new one.
                            IdxName = .Fields("indexname").Value
                            If .Fields("indexname").Value = IdxName Then
                                ' A comma follows each row's columns. It separates the columns
                                ' when rows share an index name, and it is replaced by ");" when
                                ' the entry closes.
                                TypePostgreSQLIndex(UBound(TypePostgreSQLIndex)) &= ","
                            End If
                            rs1.MoveNext()
                            If rs1.EOF Then Exit Do
                        Loop
                        ' The last entry has no following row to close it, so its trailing comma
                        ' is turned into ");" here.
                        If Right(TypePostgreSQLIndex(UBound(TypePostgreSQLIndex)), 1) = "," Then
                            TypePostgreSQLIndex(UBound(TypePostgreSQLIndex)) = Left(TypePostgreSQLIndex(UBound(TypePostgreSQLIndex)), Len(TypePostgreSQLIndex(UBound(TypePostgreSQLIndex))) - 1) & ");"
                        End If
                    End With
                Else
                    'no records
                    frmDBConverter.chkCreateIndexMySQL.Checked = False
                End If
                Cursor.Current = Cursors.Arrow

                rs1.Close()
                rs1 = Nothing
            End If
        Catch ex As Exception
            ' Errors are logged and the recordset is released, and the entries built so far stay
            ' in TypePostgreSQLIndex.
            StoreDebugInfo("SUB:  MakeIndexList_PostgreSQL - Message   : ", ex.Message)

            If rs1 IsNot Nothing Then
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    rs1.Close()
                End If
                rs1 = Nothing
            End If
        End Try

    End Sub ' MakeIndexList_PostgreSQL

    ''' <summary>
    ''' Function to retrieve and process data
    ''' </summary>
    ''' <param name="cnn">Database connection</param>
    ''' <param name="cmbSrcDBtype">Combobox containing available DB types</param>
    ''' <param name="cmbSrcTables">Combobox used to store the tables contents of the selected database type</param>
    ''' <param name="lstSrcTable">Listbox used to store the columns contents of the selected table</param>
    ''' <param name="lblRecordCount">Label containing the recordcount</param>
    ''' <param name="lblColumn">Label containing the column length</param>
    ''' <param name="gridData">Grid containing the data preview</param>
    ''' <param name="FileName">String containing the filename</param>
    Public Sub LoadData_PostgreSQL(ByRef cnn As ADODB.Connection, ByVal cmbSrcDBtype As ComboBox, _
                        ByVal cmbSrcTables As ComboBox, ByVal lstSrcTable As ListBox, _
                        ByRef lblRecordCount As Label, ByRef lblColumn As Label, _
                        ByRef gridData As DataGrid, ByRef FileName As Object, ByVal SchemaName As String)
        ' The selected language item supplies the culture used to look up localized messages for
        ' the log and the error box.
        Dim MyCurrentCulture As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, System.Globalization.cls_CultureInfoDisplayItem)
        Dim rs2 As ADODB.Recordset = New ADODB.Recordset
        Dim bResult As Boolean = False
        Try
            ' The grid is cleared and unbound before the reload, so a failure leaves it empty
            ' rather than showing the previous table.
            ClearDataGrid(gridData)

            gridData.DataSource = Nothing
            Dim sSql As String = "SELECT * FROM " & SchemaName & "." & AddTableBrackets(cmbSrcDBtype.Text, cmbSrcTables.Text) & ";"
            StoreDebugInfo("SUB:  LoadData_PostgreSQL - SQL: ", sSql)

            ' bResult tells whether RecordsetOpen opened rs2; when it is False, nothing below
            ' changes the labels or the grid.
            bResult = RecordsetOpen(cnn, rs2, sSql, 1)

            ' In simulation mode, a localized message followed by the SQL is written to the debug
            ' log, and the data is still loaded.
            If SimulateConversion = True Then
                msg = System.Globalization.cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", MyCurrentCulture.CultureInfo)
                StoreDebugInfo("SUB:  LoadData_PostgreSQL - Message   : ", msg & sSql)
            End If

            If bResult Then
                lblRecordCount.Text = CStr(rs2.RecordCount)
                ' The column label counts the list box entries, so it is correct only after
                ' MakeFieldList_PostgreSQL has filled the list for this table.
                lblColumn.Text = CStr(lstSrcTable.Items.Count)

                If lstSrcTable.Items.Count > 0 Then
                    lstSrcTable.SelectedIndex = 0
                End If

                ' Each pass builds a fresh DataTable with one String column per field, hands it to
                ' CountRow with the recordset and binds it to the grid. The loop exits once rs2
                ' reports EOF or BOF, so an empty table leaves the grid unbound.
                While rs2.EOF = False And rs2.BOF = False
                    Dim dt As New DataTable
                    Dim i As Short
                    For i = 0 To rs2.Fields.Count - 1
                        dt.Columns.Add(New DataColumn(rs2.Fields(i).Name, GetType(String)))
                    Next i
                    CountRow(rs2, dt)
                    gridData.DataSource = dt
                End While
                rs2.Close()
                ' The grid caption shows "..." plus the last 20 characters of FileName; a shorter
                ' name is shown whole after the dots.
                gridData.Text = "..." & Right(CStr(FileName), 20)

            End If

        Catch ex As Exception
            ' The localized error text is always logged, and it is shown with the exception text
            ' only when ShowErrorMsgboxes is set.
            msg = System.Globalization.cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message19", MyCurrentCulture.CultureInfo)
            StoreDebugInfo("SUB:  LoadData_PostgreSQL - Message   : ", msg)
            StoreDebugInfo("SUB:  LoadData_PostgreSQL - Message   : ", ex.Message)

            If ShowErrorMsgboxes Then MsgBox(msg & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Function to connect to the selected database and add all found tables to an array
    ''' </summary>
    ''' <param name="cnn">Database connection</param>
    ''' <param name="DBName">PostgreSQL Textbox containing the database name</param>
    ''' <param name="DBTables">String containing all tables in PostgreSQL database</param>
    ''' <param name="DBUsername">String containing the login username</param>
    ''' <param name="AllTables">Boolean indicating whether all tables or only visible tables are to be converted</param>
    Public Function GetDBTables_PostgreSQL(ByRef cnn As ADODB.Connection, ByVal DBName As TextBox, ByRef DBTables() As String,
                                           ByVal DBUsername As String, ByVal AllTables As CheckBox, ByVal SchemaName As String) As Boolean
        Try
            ' ConnectDatabase receives the Tag of the database-name text box, not its Text.
            ConnectDatabase(cnn, CStr(DBName.Tag))
            ' The ADO table schema rowset lists tables of every schema, so rows are filtered by
            ' TABLE_SCHEMA below.
            rs1 = cnn.OpenSchema(ADODB.SchemaEnum.adSchemaTables)

            ' DBTables(0) is kept as a placeholder, and names are appended from index 1 in the
            ' order the rowset returns them.
            ReDim Preserve DBTables(0)
            While rs1.EOF = False And rs1.BOF = False

                ' Only rows whose schema equals SchemaName are considered.
                If rs1.Fields("TABLE_SCHEMA").Value = SchemaName Then
                    Dim sTablename As String = CStr(rs1.Fields("TABLE_NAME").Value)
                    Dim sSchemaname As String = String.Empty
                    If Not (IsDBNull(rs1.Fields("TABLE_SCHEMA").Value)) Then
                        sSchemaname = CStr(rs1.Fields("TABLE_SCHEMA").Value)
                    End If
                    StoreDebugInfo("Function:  GetDBTables_PostgreSQL - sTablename : ", sTablename)
                    StoreDebugInfo("Function:  GetDBTables_PostgreSQL - sSchemaname: ", sSchemaname)
                    ' A name is appended when AllTables is checked, when its schema equals
                    ' SchemaName, or when its schema is null.
                    If AllTables.Checked = True Or sSchemaname = SchemaName Or sSchemaname = String.Empty Then
                        ReDim Preserve DBTables(UBound(DBTables) + 1)
                        DBTables(UBound(DBTables)) = sTablename
                    End If
                End If
                rs1.MoveNext()
            End While

            rs1.Close()
            Application.DoEvents()
            ' True means the list was built. On any exception the function returns False with rs1
            ' closed and released, and the Finally block resets the cursor in both cases.
            Return True

        Catch ex As Exception
            GetDBTables_PostgreSQL = False

            If Not rs1 Is Nothing Then
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    rs1.Close()
                End If
                rs1 = Nothing
            End If

            StoreDebugInfo("Function:  GetDBTables_PostgreSQL - Message   : ", ex.Message)
            Debug.Print(ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Function to Get the respective fieldname for the respective PostgreSQL datatype
    ''' </summary>
    ''' <param name="fieldtype">Integer containing the fieldtype</param>
    Public Function FieldTypeName_PostgreSQL(ByRef FieldType As Short) As String
        ' Returns the name of the field data type.

        Select Case FieldType

            Case ADODB.DataTypeEnum.adUnsignedTinyInt ' dbbyte Boolean
                Return "Byte"
            Case ADODB.DataTypeEnum.adSmallInt ' dbinteger Int,
                Return "Integer"

            ' 900 is the identity marker set by MakeFieldList_PostgreSQL, and it is reported the
            ' same as a plain integer column.
            Case ADODB.DataTypeEnum.adInteger, 900 ' dblong Int,
                Return "Long Integer"

            Case ADODB.DataTypeEnum.adSingle ' dbsingle Single,
                Return "Single"

            Case ADODB.DataTypeEnum.adDouble ' dbdouble Double,
                Return "Double"

            Case ADODB.DataTypeEnum.adBigInt, ADODB.DataTypeEnum.adUnsignedBigInt ' dbbigint Int,
                Return "Big Integer"

            Case ADODB.DataTypeEnum.adGUID ' dbAutoNumber Int, 'never tested
                Return "Replication ID"

            Case ADODB.DataTypeEnum.adNumeric ' dbdecimal 
                Return "Decimal"

            Case ADODB.DataTypeEnum.adVarWChar ' dbText string,
                Return "Text"

            Case ADODB.DataTypeEnum.adLongVarWChar ' dbMemo string,
                Return "Memo"

            Case ADODB.DataTypeEnum.adDate ' dbDate datetime,
                Return "Date/Time"

            Case ADODB.DataTypeEnum.adCurrency ' dbCurrency decimal, 
                Return "Currency"

            Case ADODB.DataTypeEnum.adBoolean ' dbBoolean Boolean,
                Return "Yes/No"

            Case ADODB.DataTypeEnum.adLongVarBinary ' dbBinary ?
                Return "OLE Object"

            ' Codes 121 to 125 are the date format codes MakeFieldList_PostgreSQL assigns after
            ' sampling date values.
            Case 121 ' Short Date
                Return "Short Date"

            Case 122 ' General Date
                Return "General Date"

            Case 123 ' Long Time
                Return "Long Time"

            Case 124 ' Long Date
                Return "Long Date"

            Case 125 ' Short Time
                Return "Short Time"

            ' Any other code, including ADO types not listed above, yields "Type Is Not Defined".
            Case Else
                Return "Type Is Not Defined"

        End Select

     End Function

    ''' <summary>
    ''' Function to check if a column is a autonumber
    ''' </summary>
    ''' <param name="TableName">String containing tablename</param>
    ''' <param name="FieldName">String containing fieldname</param>
    Public Function Check4AutoNumberColType_PostgreSQL(ByRef cnn As ADODB.Connection, ByRef TableName As String, ByRef FieldName As String) As Boolean
        Try
            ' Looks the column up in information_schema.columns with is_identity = 'YES'. Names
            ' are matched without a schema, and single quotes are doubled, so a column named it's
            ' becomes 'it''s'.
            Dim sSQL As String = String.Format("SELECT table_schema, table_name, column_name, identity_generation, is_nullable, data_type FROM information_schema.columns WHERE table_name = '{0}' AND column_name = '{1}' AND is_identity = 'YES';", _
                                               Replace(TableName, "'", "''"), Replace(FieldName, "'", "''"))
            StoreDebugInfo("SUB:  Check4AutoNumberColType_PostgreSQL - SQL: ", sSQL)
            Dim rs As ADODB.Recordset
            rs = cnn.Execute(sSQL)
            ' BOF being False means at least one row came back, so a table of that name has this
            ' column as an identity column.
            If rs.BOF = False Then
                Return True
            End If
        Catch ex As Exception
            ' A failed query is logged and treated as not identity, so the function returns False.
            StoreDebugInfo("Function:  Check4AutoNumberColType_PostgreSQL - Message: ", ex.Message)
        End Try
        Return False
    End Function

End Module
