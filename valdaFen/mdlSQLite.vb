' Reads the structure and rows of a SQLite source through ADODB for the converter form: table
' names, per-column type codes and lengths, index definitions rewritten as statement fragments,
' and the table data shown in a grid. GetDBTables_SQLite connects and lists tables.
' MakeFieldList_SQLite fills the column list box and the parallel type arrays, tagging date
' columns by how their first non-null value is formatted and identity columns with 900.
' FieldTypeName_SQLite turns those codes into display names, MakeIndexList_SQLite fills
' TypeSQLiteIndex and LoadData_SQLite binds the rows to a DataGrid. GetDBTables_SQLite,
' MakeFieldList_SQLite and MakeIndexList_SQLite each reassign the shared rs1 recordset, and every
' array is rebuilt from slot 1, with slot 0 never written.
Imports ADODB
Imports System.Runtime.InteropServices

Module mdlSQLite
    Public DBNameSQLite As String
    Public cnnSQLite As ADODB.Connection
    Dim rs As ADODB.Recordset

    ''' <summary>
    ''' Parallel arrays for the selected table when a caller passes them to MakeFieldList_SQLite:
    ''' slot n of each describes the nth column, counting from 1. TypeSQLite holds ADO type codes as
    ''' text, or the tags 121 to 125 and 900 that FieldTypeName_SQLite also maps.
    ''' </summary>
    Public TypeSQLite() As String
    Public TypeSQLiteNullable() As String
    Public TypeSQLiteLength() As Integer
    ''' <summary>
    ''' One entry per user-defined index of the current table, starting at slot 1, each a rewritten
    ''' CREATE INDEX fragment ending in a semicolon.
    ''' </summary>
    Public TypeSQLiteIndex() As String

    ''' <summary>
    ''' Lists the columns of the selected table in lstSrcTable and fills the three arrays passed
    ''' ByRef, whose parameters shadow the module fields of the same names, so the caller's own
    ''' arrays receive the result. Column n of the SELECT * result lands in list item n-1 and array
    ''' slot n. An empty selection, or a name beginning with MSys, leaves the list and arrays
    ''' untouched. On error the message is logged, rs1 is closed and whatever was filled so far
    ''' stays.
    ''' </summary>
    Public Sub MakeFieldList_SQLite(ByRef cnn As ADODB.Connection,
                                    ByVal cmbSrcDBtype As System.Windows.Forms.ComboBox,
                                    ByVal cmbSrcTables As System.Windows.Forms.ComboBox,
                                    ByVal lstSrcTable As System.Windows.Forms.ListBox,
                                    ByRef TypeSQLite As String(),
                                    ByRef TypeSQLiteLength As Integer(),
                                    ByRef TypeSQLiteNullable As String(),
                                    ByVal SchemaName As String)
        Dim found As Boolean
        Dim field As Field
        Dim sFieldname As String
        Dim sSQL As String
        Dim iCount As Integer
        Try
            If cmbSrcTables.Text = "" Then Exit Sub
            If Left(cmbSrcTables.Text, 4) <> "MSys" Then
                Cursor.Current = Cursors.WaitCursor
                ' Removing from the end keeps the remaining indexes valid while items are taken
                ' out.
                For iCount = (lstSrcTable.Items.Count - 1) To 0 Step -1
                    lstSrcTable.Items.RemoveAt(iCount)
                Next iCount
                rs1 = New ADODB.Recordset
                rs1.ActiveConnection = cnn
                sSQL = "SELECT * FROM " & SchemaName & "." & AddTableBrackets(cmbSrcDBtype.Text, cmbSrcTables.Text) & ";"
                StoreDebugInfo("SUB:  MakeFieldList_SQLite - SQL: ", sSQL)
                rs1.Open(sSQL)

                ' Truncates each array to one slot; slot 0 is kept but never written, so the first
                ' column is stored at slot 1.
                ReDim Preserve TypeSQLite(0)
                ReDim Preserve TypeSQLiteLength(0)
                ReDim Preserve TypeSQLiteNullable(0)

                With rs1
                    For Each field In .Fields
                        sFieldname = field.Name
                        lstSrcTable.Items.Add(field.Name)

                        ' All three arrays grow together, keeping the same upper bound as columns
                        ' are added.
                        ReDim Preserve TypeSQLite(UBound(TypeSQLite) + 1)
                        ReDim Preserve TypeSQLiteLength(UBound(TypeSQLiteLength) + 1)
                        ReDim Preserve TypeSQLiteNullable(UBound(TypeSQLiteNullable) + 1)

                        ' Date columns are refined from the data: the first row holding a non-null
                        ' value decides the display-format tag. A value that equals its own
                        ' long-time rendering gets 123 and length 0; a value matching none of the
                        ' five renderings keeps the ADO type and defined size.
                        If field.Type = DataTypeEnum.adDate Then
                            ' An empty recordset has nothing to inspect. found can only be set in
                            ' the other branch, so it is still False here and the Not found block
                            ' below overwrites this type with the identity check result.
                            If .EOF Then
                                TypeSQLite(UBound(TypeSQLite)) = field.Type
                                TypeSQLiteLength(UBound(TypeSQLiteLength)) = field.DefinedSize
                            Else
                                found = False
                                ' Each date column restarts from the first row, because the
                                ' previous column's scan left the cursor wherever it stopped.
                                rs1.MoveFirst()
                                ' The scan ends at RecordCount rows or at EOF, whichever comes
                                ' first; a null value just moves on to the next row.
                                For iCount = 1 To rs1.RecordCount
                                    If rs1.EOF Then Exit For

                                    If IsDBNull(field.Value) Then
                                        rs1.MoveNext()
                                    Else
                                        ' The tests run in a fixed order and the first equal
                                        ' rendering wins, so a value that matched both the
                                        ' long-time and general-date forms would be tagged 123.
                                        ' FormatDateTime uses the current culture's formats, so
                                        ' the tag chosen depends on that culture.
                                        If FormatDateTime(CDate(rs1.Fields(sFieldname).Value), DateFormat.LongTime) = rs1.Fields(sFieldname).Value Then
                                            TypeSQLite(UBound(TypeSQLite)) = 123
                                            TypeSQLiteLength(UBound(TypeSQLiteLength)) = 0
                                            found = True
                                            Exit For
                                        ElseIf FormatDateTime(CDate(rs1.Fields(sFieldname).Value), DateFormat.GeneralDate) = rs1.Fields(sFieldname).Value Then
                                            TypeSQLite(UBound(TypeSQLite)) = 122
                                            TypeSQLiteLength(UBound(TypeSQLiteLength)) = 0
                                            found = True
                                            Exit For
                                        ElseIf FormatDateTime(CDate(rs1.Fields(sFieldname).Value), DateFormat.ShortDate) = rs1.Fields(sFieldname).Value Then
                                            TypeSQLite(UBound(TypeSQLite)) = 121
                                            TypeSQLiteLength(UBound(TypeSQLiteLength)) = 0
                                            found = True
                                            Exit For
                                        ElseIf FormatDateTime(CDate(rs1.Fields(sFieldname).Value), DateFormat.LongDate) = rs1.Fields(sFieldname).Value Then
                                            TypeSQLite(UBound(TypeSQLite)) = 124
                                            TypeSQLiteLength(UBound(TypeSQLiteLength)) = 0
                                            found = True
                                            Exit For
                                        ElseIf FormatDateTime(CDate(rs1.Fields(sFieldname).Value), DateFormat.ShortTime) = rs1.Fields(sFieldname).Value Then
                                            TypeSQLite(UBound(TypeSQLite)) = 125
                                            TypeSQLiteLength(UBound(TypeSQLiteLength)) = 0
                                            found = True
                                            Exit For
                                        Else
                                            TypeSQLite(UBound(TypeSQLite)) = field.Type
                                            TypeSQLiteLength(UBound(TypeSQLiteLength)) = field.DefinedSize
                                            found = True
                                            Exit For
                                        End If
                                    End If

                                Next
                            End If

                            ' Reached when every inspected value was null or the table was empty:
                            ' the column then falls back to the identity check used for all other
                            ' columns.
                            If Not (found) Then
                                ' 900 marks an identity column; FieldTypeName_SQLite shows it as
                                ' Long Integer.
                                If Check4AutoNumberColType_SQLite(cnn, cmbSrcTables.Text, sFieldname) Then
                                    TypeSQLite(UBound(TypeSQLite)) = "900"
                                Else
                                    TypeSQLite(UBound(TypeSQLite)) = field.Type
                                End If
                                TypeSQLiteLength(UBound(TypeSQLiteLength)) = field.DefinedSize
                            End If
                        Else
                            ' Non-date columns: an identity column is tagged 900, otherwise the
                            ' ADO type code is stored as text, with the defined size as length.
                            If Check4AutoNumberColType_SQLite(cnn, cmbSrcTables.Text, sFieldname) Then
                                TypeSQLite(UBound(TypeSQLite)) = "900"
                            Else
                                TypeSQLite(UBound(TypeSQLite)) = field.Type
                            End If
                            TypeSQLiteLength(UBound(TypeSQLiteLength)) = field.DefinedSize
                        End If

                    Next field
                End With

                Cursor.Current = Cursors.Arrow
                rs1.Close()
                rs1 = Nothing

            End If
            ' Runs for MSys tables too, letting the form process pending messages before
            ' returning.
            Application.DoEvents()
        Catch ex As Exception
            StoreDebugInfo("SUB:  MakeFieldList_SQLite - Message   : ", ex.Message)
            ' Depending on where the failure happened, rs1 may be Nothing or already closed, hence
            ' both checks.
            If Not rs1 Is Nothing Then
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    rs1.Close()
                End If
                rs1 = Nothing
            End If
        End Try
    End Sub

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Builds the module array TypeSQLiteIndex from the sqlite_master rows of type index for the
    ''' selected table, one entry per distinct index name that has stored SQL. When the table yields
    ''' no usable index, the form's create-index checkbox is cleared. Errors are logged and rs1 is
    ''' closed, leaving the entries built so far.
    ''' </summary>
    Public Sub MakeIndexList_SQLite(ByRef cnn As ADODB.Connection,
                                    ByVal cmbSrcDBtype As System.Windows.Forms.ComboBox,
                                    ByVal txtSrcDBName As System.Windows.Forms.TextBox,
                                    ByVal cmbSrcTables As System.Windows.Forms.ComboBox)
#Enable Warning IDE1006 ' Naming Styles
        Dim iCount As Short = 0
        Dim sPreviousIndexName As String = String.Empty
        Dim sIndexName As String = String.Empty
        Dim iCountPrimary As Integer = 0
        Dim sPrimaryFieldname As String
        Dim sSQL As String
        Dim bPrimaryKey As Boolean = False
        Dim bPrimaryKeySet As Boolean = False

        ' Truncation happens before the empty-name and MSys checks, so even those early exits
        ' leave the array holding slot 0 only.
        ReDim Preserve TypeSQLiteIndex(0)
        Try
            If cmbSrcTables.Text = "" Then Exit Sub
            If Left(cmbSrcTables.Text, 4) <> "MSys" Then
                Cursor.Current = Cursors.WaitCursor

                rs1 = New ADODB.Recordset
                rs1.ActiveConnection = cnn

                sSQL = "SELECT *" & vbNewLine
                sSQL = sSQL & "FROM sqlite_master" & vbNewLine
                sSQL = sSQL & "WHERE type = 'index'" & vbNewLine
                sSQL = sSQL & "   AND tbl_name = " & AddTableBrackets(cmbSrcDBtype.Text, cmbSrcTables.Text) & ";" & vbNewLine
                StoreDebugInfo("SUB:  MakeIndexList_SQLite - SQL: ", sSQL)
                rs1.Open(sSQL)

                If rs1.RecordCount > 0 Then
                    With rs1
                        ' The body runs before any EOF test, which relies on the RecordCount check
                        ' above.
                        Do
                            ' Consecutive rows with the same index name share one slot. SQLite
                            ' stores NULL in sql for indexes it creates itself for UNIQUE and
                            ' PRIMARY KEY constraints; such a row gets no slot and is passed over.
                            If .Fields("name").Value <> sPreviousIndexName And Not IsDBNull(.Fields("sql").Value) Then
                                ReDim Preserve TypeSQLiteIndex(UBound(TypeSQLiteIndex) + 1)
                            End If
                            If .Fields("name").Value <> sPreviousIndexName And Not IsDBNull(.Fields("sql").Value) Then
                                Dim sIndexSQL As String
                                sIndexSQL = CType(.Fields("sql").Value, String)
                                ' The rewrite turns a CREATE INDEX statement into a fragment, and
                                ' the order matters. With table Orders, CREATE UNIQUE INDEX
                                ' "idx_Orders" ON "Orders" ("Id") becomes UNIQUE "idx_Orders" ON
                                ' "Orders" ("Id"), then UNIQUE "idx_Orders" ("Id") (ON and the
                                ' table name, quoted or not, dropped), then UNIQUE "idx" ("Id"),
                                ' and finally UNIQUE idx (Id). Replace compares case-sensitively
                                ' here, so lower-case keywords pass through unchanged.
                                sIndexSQL = Replace(sIndexSQL, "CREATE UNIQUE INDEX ", "UNIQUE ")
                                sIndexSQL = Replace(sIndexSQL, "CREATE INDEX ", "INDEX ")
                                sIndexSQL = Left(sIndexSQL, InStr(sIndexSQL, " ON ")) & Mid(sIndexSQL, InStr(sIndexSQL, "("))
                                sIndexSQL = Replace(sIndexSQL, "_" & cmbSrcTables.Text, "")
                                sIndexSQL = Replace(sIndexSQL, """", "")

                                ' Reset for each index, so only an index that passes the
                                ' table_info test below gets the primary key suffix.
                                bPrimaryKey = False
                                If Not bPrimaryKeySet Then
                                    'BEGIN Test if Table has Primary Key Field
                                    rs2 = New ADODB.Recordset
                                    rs2.ActiveConnection = cnn

                                    sSQL = "PRAGMA table_info(" & AddTableBrackets(cmbSrcDBtype.Text, cmbSrcTables.Text) & ");"
                                    StoreDebugInfo("SUB:  MakeIndexList_SQLite - SQL2: ", sSQL)
                                    rs2.Open(sSQL)
                                    If rs2.RecordCount > 0 Then
                                        Dim bColFound As Boolean = False
                                        Dim bPrimaryKeyFieldFound As Boolean = False
                                        With rs2
                                            ' Only the current row of table_info is read, i.e. the
                                            ' table's first column. Each of its values is tested:
                                            ' a value that forms the whole parenthesised column
                                            ' list, such as (Id) when that row's name is Id,
                                            ' becomes sPrimaryFieldname, and a pk value of 1 in
                                            ' the same row marks a key; both must hold.
                                            For Each field2 As Field In .Fields
                                                If InStr(sIndexSQL, "(" & field2.Value.ToString & ")") > 0 Then
                                                    sPrimaryFieldname = field2.Value.ToString
                                                    bColFound = True
                                                ElseIf field2.Name = "pk" And field2.Value.ToString = "1" Then
                                                    bPrimaryKeyFieldFound = True
                                                End If
                                                If bColFound And bPrimaryKeyFieldFound Then
                                                    bPrimaryKey = True
                                                    Exit For
                                                End If
                                            Next
                                        End With
                                    End If
                                    rs2.Close()
                                    rs2 = Nothing
                                    'END Test if Table has Primary Key Field
                                End If

                                If bPrimaryKey Then
                                    ' Example: the fragment UNIQUE idx (Id), on a table whose
                                    ' first column Id is the primary key, becomes UNIQUE idx (Id),
                                    ' ADD PRIMARY KEY (Id);.
                                    TypeSQLiteIndex(UBound(TypeSQLiteIndex)) = sIndexSQL & ", ADD PRIMARY KEY (" & sPrimaryFieldname & ");"
                                    bPrimaryKeySet = True
                                ElseIf Not bPrimaryKey Then
                                    TypeSQLiteIndex(UBound(TypeSQLiteIndex)) = sIndexSQL & ";"
                                End If
                            End If
                            ' Recorded for every row, including rows whose sql is NULL, so the
                            ' same name on the next row gets no second slot.
                            sPreviousIndexName = .Fields("name").Value
                            .MoveNext()
                            If .EOF Then Exit Do
                        Loop
                    End With
                    ' Only indexes SQLite made itself: a table without indexes of its own.
                    If UBound(TypeSQLiteIndex) = 0 Then frmDBConverter.chkCreateIndexMySQL.Checked = False
                    If Right(TypeSQLiteIndex(UBound(TypeSQLiteIndex)), 1) = "," Then    'Testing if the last "Create Index" command in the array ends with a ","
                        'If Yes then remove that last ","
                        TypeSQLiteIndex(UBound(TypeSQLiteIndex)) = Left(TypeSQLiteIndex(UBound(TypeSQLiteIndex)), Len(TypeSQLiteIndex(UBound(TypeSQLiteIndex))) - 2) & ");"
                    End If
                Else
                    ' The table has no index rows at all.
                    frmDBConverter.chkCreateIndexMySQL.Checked = False
                End If

                Cursor.Current = Cursors.Arrow
                rs1.Close()
                rs1 = Nothing
            End If
        Catch ex As Exception
            StoreDebugInfo("SUB:  MakeIndexList_SQLite - Message   : ", ex.Message)
            If Not rs1 Is Nothing Then
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    rs1.Close()
                End If
                rs1 = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shows every row of the selected table in gridData, sets the record and column count labels,
    ''' and captions the grid with the end of the file name. The column label shows the list box
    ''' item count, which matches this table only after MakeFieldList_SQLite has listed it. Errors
    ''' are logged with a localized message and shown in a message box only when ShowErrorMsgboxes
    ''' is set.
    ''' </summary>
    Public Sub LoadData_SQLite(ByRef cnn As ADODB.Connection,
                               ByVal cmbSrcDBtype As System.Windows.Forms.ComboBox,
                               ByVal cmbSrcTables As System.Windows.Forms.ComboBox,
                               ByVal lstSrcTable As System.Windows.Forms.ListBox,
                               ByRef lblRecordCount As Windows.Forms.Label,
                               ByRef lblColumn As Windows.Forms.Label,
                               ByRef gridData As Windows.Forms.DataGrid,
                               ByRef FileName As Object,
                               ByVal SchemaName As String)
        ' The selected language item supplies the CultureInfo used for this method's localized
        ' messages.
        Dim oFormLanguage As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, System.Globalization.cls_CultureInfoDisplayItem)

        Dim Table As DataTable
        Dim i As Short

        Dim sSQL As String
        Dim rs As New ADODB.Recordset
        Dim bRecordsetOpen As Boolean = False
        Try
            ' The grid is emptied first, so after a failed open or on an empty table it stays
            ' blank.
            ClearDataGrid(gridData)
            gridData.DataSource = Nothing

            sSQL = "SELECT * FROM " & SchemaName & "." & AddTableBrackets(cmbSrcDBtype.Text, cmbSrcTables.Text) & ";"
            StoreDebugInfo("SUB:  LoadData_SQLite - SQL: ", sSQL)
            ' The returned flag, not rs.State, decides whether anything is shown.
            bRecordsetOpen = RecordsetOpen(cnn, rs, sSQL, 1, 0)
            ' In simulation mode the SQL is also logged with a localized message; the grid is
            ' still loaded.
            If SimulateConversion Then
                msg = System.Globalization.cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", oFormLanguage.CultureInfo)
                StoreDebugInfo("SUB:  LoadData_SQLite - Message   : ", msg & sSQL)
            End If
            If bRecordsetOpen Then
                lblRecordCount.Text = rs.RecordCount
                lblColumn.Text = lstSrcTable.Items.Count
                If lstSrcTable.Items.Count > 0 Then lstSrcTable.SelectedIndex = 0
                ' The loop ends only when rs reaches EOF or BOF, so it relies on CountRow
                ' advancing the cursor; an empty recordset has both set and binds no table. Every
                ' column is added as String whatever its source type.
                Do Until rs.EOF = True Or rs.BOF = True
                    Table = New DataTable
                    For i = 0 To rs.Fields.Count - 1
                        Table.Columns.Add(New DataColumn(rs.Fields(i).Name, GetType(String)))
                    Next
                    CountRow(rs, Table)
                    gridData.DataSource = Table
                Loop
                rs.Close()
                ' Only the last 20 characters are kept: C:\data\store\customers.sqlite gives the
                ' caption ...ore\customers.sqlite, and shorter names appear whole after the dots.
                gridData.Text = "..." & Right(CStr(FileName), 20)

            End If

        Catch ex As Exception
            msg = System.Globalization.cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message19", oFormLanguage.CultureInfo)
            StoreDebugInfo("SUB:  LoadData_SQLite - Message   : ", msg)
            StoreDebugInfo("SUB:  LoadData_SQLite - Message   : ", ex.Message)
            If ShowErrorMsgboxes Then MsgBox(msg & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Connects cnn using the path held in DBName.Tag, then copies table names from the ADO tables
    ''' schema into DBTables, starting at slot 1. Returns True when the whole list was read and
    ''' False after any error, which is logged; in both cases the cursor is reset to the default.
    ''' </summary>
    Public Function GetDBTables_SQLite(ByRef cnn As ADODB.Connection,
                                    ByVal DBName As System.Windows.Forms.TextBox,
                                    ByRef DBTables As String(),
                                    ByVal DBUsername As String,
                                    ByVal AllTables As System.Windows.Forms.CheckBox,
                                    ByVal SchemaName As String) As Boolean
#Enable Warning IDE1006 ' Naming Styles
        Dim sTable As String
        Dim sSchema As String
        Try
            ConnectDatabase(cnn, CStr(DBName.Tag))

            rs1 = cnn.OpenSchema(SchemaEnum.adSchemaTables)
            ReDim Preserve DBTables(0)
            Do Until rs1.EOF = True Or rs1.BOF = True
                ' A null TABLE_SCHEMA becomes an empty string through ToString, so tables without
                ' a schema pass this filter along with those in SchemaName.
                If rs1.Fields("TABLE_SCHEMA").Value.ToString() = SchemaName Or rs1.Fields("TABLE_SCHEMA").Value.ToString() = "" Then 'Only if Schema name is the same we will list it for SQLite
                    sTable = rs1.Fields("TABLE_NAME").Value
                    sSchema = String.Empty
                    ' Needed because assigning DBNull to a String throws an exception.
                    If Not IsDBNull(rs1.Fields("TABLE_SCHEMA").Value) Then
                        sSchema = rs1.Fields("TABLE_SCHEMA").Value
                    End If

                    StoreDebugInfo("Function:  GetDBTables_SQLite - sTablename : ", sTable)
                    StoreDebugInfo("Function:  GetDBTables_SQLite - sSchemaname: ", sSchema)
                    If AllTables.Checked Or sSchema = SchemaName Or sSchema = String.Empty Then
                        ReDim Preserve DBTables(UBound(DBTables) + 1)
                        DBTables(UBound(DBTables)) = sTable
                    End If
                End If
                rs1.MoveNext()
            Loop
            rs1.Close()
            Application.DoEvents()
            Return True
        Catch ex As Exception
            GetDBTables_SQLite = False
            If rs1 IsNot Nothing Then
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    rs1.Close()
                End If
                rs1 = Nothing
            End If
            StoreDebugInfo("Function:  GetDBTables_SQLite - Message   : ", ex.Message)
            Debug.Print(ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Maps the type codes stored by MakeFieldList_SQLite to display names. ADO DataTypeEnum values
    ''' are matched by name; 900, the identity tag, shares Long Integer with adInteger, and 121 to
    ''' 125 are the date display-format tags. Any other code, including ADO types not listed here,
    ''' returns Type Is Not Defined.
    ''' </summary>
    Public Function FieldTypeName_SQLite(ByRef FieldType As Short) As String
        Select Case FieldType
            Case DataTypeEnum.adUnsignedTinyInt
                Return "Byte"

            Case DataTypeEnum.adSmallInt
                Return "Integer"

            Case DataTypeEnum.adInteger, 900
                Return "Long Integer"

            Case DataTypeEnum.adSingle
                Return "Single"

            Case DataTypeEnum.adDouble
                Return "Double"

            Case DataTypeEnum.adBigInt, DataTypeEnum.adUnsignedBigInt
                Return "Big Integer"

            Case DataTypeEnum.adGUID
                Return "Replication ID"

            Case DataTypeEnum.adNumeric
                Return "Decimal"

            Case DataTypeEnum.adVarWChar
                Return "Text"

            Case DataTypeEnum.adLongVarWChar
                Return "Memo"

            Case DataTypeEnum.adDate
                Return "Date/Time"

            Case DataTypeEnum.adCurrency
                Return "Currency"

            Case DataTypeEnum.adBoolean
                Return "Yes/No"

            Case DataTypeEnum.adLongVarBinary
                Return "OLE Object"

            Case 121
                Return "Short Date"

            Case 122
                Return "General Date"

            Case 123
                Return "Long Time"

            Case 124
                Return "Long Date"

            Case 125
                Return "Short Time"

            Case Else
                Return "Type Is Not Defined"

        End Select
    End Function

    ''' <summary>
    ''' Reports whether a column is an identity column by looking it up in
    ''' information_schema.columns with is_identity = 'YES'. Single quotes in both names are doubled
    ''' before going into the literals, so Cust'Info becomes Cust''Info. Any returned row means
    ''' True. With no row the function returns its default False, and so does a failed query, whose
    ''' message is only logged.
    ''' </summary>
    Public Function Check4AutoNumberColType_SQLite(ByRef cnn As ADODB.Connection,
                                        ByRef TableName As String,
                                        ByRef FieldName As String) As Boolean
        Try
            Dim rs3 As ADODB.Recordset
            Dim strSQL As String = $"SELECT table_schema, table_name, column_name, identity_generation, is_nullable, data_type FROM information_schema.columns WHERE table_name = '{Replace(TableName, "'", "''")}' AND column_name = '{Replace(FieldName, "'", "''")}' AND is_identity = 'YES';"
            StoreDebugInfo("SUB:  Check4AutoNumberColType_SQLite - SQL: ", strSQL)
            rs3 = cnn.Execute(strSQL)

            ' BOF is False only when the result holds at least one row.
            If Not rs3.BOF Then
                Return True
            End If
        Catch ex As Exception
            StoreDebugInfo("Function:  Check4AutoNumberColType_SQLite - Message: ", ex.Message)
        End Try
    End Function

End Module
